' Gives each program option a fixed integer code from 1 to 16, with no code shared.
Option Strict On
Imports System.Xml.XPath

Public Enum Opt
    Unicode = 1
    Wrap = 2
    Constrain = 3
    Phonetic = 4
    HotKey = 5
    WordList = 6
    Hyphenation = 7
    SortMethod = 8
    RomanMethod = 9
    RomanFont = 10
    UnicodeDefault = 11
    OldCodeDefault = 12
    ThaiLaoSelect = 13
    Lao95 = 14
    UseZWSP = 15
    Lao2000 = 16
End Enum
