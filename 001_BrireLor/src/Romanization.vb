''' <summary>
''' Turns Lao text into Latin script using one convention's table of strings. ReadRomanTable loads a
''' database row into the shared RomanizationTable, and every Romanize function reads that table, so
''' it must be loaded before any of them runs. Text is cut into syllables or dictionary words. Each
''' syllable's numeric parts (consonants, vowel, final, tone, extra) pick strings from the table by
''' index, and the strings are joined.
''' </summary>
Public Class RomanTable

    Public Convention As String

    Public Phonetic As Boolean
    ''' <summary>
    ''' Array bounds are upper indices, so Cons has MAXCONS+1 = 35 entries, Vowel 41, Tone 7 and
    ''' Final 3; the constructor sets each entry to an empty string.
    ''' </summary>
    Public Cons(MAXCONS) As String
    Public Vowel(MAXVOWEL) As String
    Public Tone(MAXTONE) As String
    Public Final(MAXFINAL) As String
    Public Rep, Abbr, Etc, Dot As String

    Public Sub New()

        Dim i As Integer

        Convention = ""

        For i = 0 To Cons.Length - 1
            Cons(i) = ""
        Next
        For i = 0 To Vowel.Length - 1
            Vowel(i) = ""
        Next
        For i = 0 To Tone.Length - 1
            Tone(i) = ""
        Next
        For i = 0 To Final.Length - 1
            Final(i) = ""
        Next
        Rep = ""
        Abbr = "..."
        Etc = "..."
        Dot = "."

    End Sub
End Class

Module Romanization
    Public Const MAXCONS As Integer = 34
    Public Const MAXVOWEL As Integer = 40
    Public Const MAXTONE As Integer = 6
    Public Const MAXFINAL As Integer = 2

    Public RomanizationTable As RomanTable

    Public Sub ReadRomanTable(ByVal nTable As Object)

        Dim oleDbConnection1 As OleDb.OleDbConnection = ConnectCyteNexDatabase(False)
        Dim oleDbSelectQuery As String = "SELECT * FROM Romanization WHERE (ID=?)"

        Dim oleDbCommand As New OleDb.OleDbCommand(oleDbSelectQuery, oleDbConnection1)
        oleDbCommand.Parameters.AddWithValue("@ID", nTable)

        Dim i As Integer
        Dim oleDbDataReader1 As OleDb.OleDbDataReader

        oleDbConnection1.Open()
        oleDbDataReader1 = oleDbCommand.ExecuteReader()

        Try
            Do While oleDbDataReader1.Read()
                ' Each matching row replaces the whole table, so with several rows the last one
                ' wins; with none, RomanizationTable keeps what it held before.
                If oleDbDataReader1.GetValue(0) = nTable Then

                    RomanizationTable = New RomanTable

                    With RomanizationTable

                        .Convention = oleDbDataReader1.GetString(1)
                        .Phonetic = CBool(oleDbDataReader1.GetValue(2))
                        ' The columns are contiguous: 0 ID, 1 Convention, 2 Phonetic, then Cons at
                        ' i+3 = 3..37, Vowel at i+38 = 38..78, Tone at i+79 = 79..85 and Final at
                        ' i+86 = 86..88, followed by Rep at 89 through Dot at 92. A change to any
                        ' MAX constant shifts these offsets but not the fixed 89..92.
                        For i = 0 To MAXCONS
                            .Cons(i) = oleDbDataReader1.GetValue(i + 3).ToString
                        Next
                        For i = 0 To MAXVOWEL
                            .Vowel(i) = oleDbDataReader1.GetValue(i + MAXCONS + 4).ToString
                        Next
                        For i = 0 To MAXTONE
                            .Tone(i) = oleDbDataReader1.GetValue(i + MAXCONS + MAXVOWEL + 5).ToString
                        Next
                        For i = 0 To MAXFINAL
                            .Final(i) = oleDbDataReader1.GetValue(i + MAXCONS + MAXVOWEL + 6 + 6).ToString
                        Next
                        .Rep = oleDbDataReader1.GetValue(89).ToString
                        .Abbr = oleDbDataReader1.GetValue(90).ToString
                        .Etc = oleDbDataReader1.GetValue(91).ToString
                        .Dot = oleDbDataReader1.GetValue(92).ToString

                    End With
                End If
            Loop
        Finally
            oleDbDataReader1.Close()

            oleDbConnection1.Close()
            oleDbConnection1.Dispose()
        End Try

    End Sub

    Public Function RomanizeSyllables(ByVal s As String) As String
        Dim reply As String
        Dim syllables() As String
        Dim c As Integer
        Dim temp As String
        ' Splits the output of BreakAtSyllables on the zero-width space U+200B and joins the
        ' romanized pieces with the &HAD character, adding none while reply is still empty.
        Dim ss As String = ChrW(&H200B)
        Dim delimiter(0) As Char
        delimiter(0) = CType(ss, Char)

        temp = BreakAtSyllables(s)
        syllables = temp.Split(delimiter)

        reply = ""
        For c = 0 To syllables.Count - 1
            If reply <> "" Then reply &= Chr(&HAD)
            reply &= RomanizeSyllable(syllables(c))
        Next

        Return reply
    End Function

    Public Function RomanizeSyllable(s As String) As String

        With RomanizationTable

            Dim bare As Boolean = False
            ' A one-character syllable gets a fixed mark appended, so Syllable always receives at
            ' least two characters, and bare stops a vowel string from being written.
            If s.Length = 0 Then
                Return ""
            ElseIf s.Length = 1 Then
                s &= "ໍ"
                bare = True
            End If
            Dim syllable As New Syllable(s)
            Dim block As String = ""
            Dim initialCons As Integer
            Dim subsequentCons As Integer
            Dim finalCons As String
            Dim vowel As UInt32

            ' Initial packs two consonant indices: the bits above the low six give the first and
            ' the low six give the second. For example, Initial = 133 gives 133 >> 6 = 2 and 133
            ' Mod 64 = 5, so main starts with Cons(2) & Cons(5). An index of 0 or one out of range
            ' adds nothing.
            initialCons = syllable.Initial >> 6
            subsequentCons = syllable.Initial Mod &H40
            vowel = syllable.Vowel

            ' Final codes 8, 9 and 14 use the dedicated Final entries 2, 0 and 1, and 0 means no
            ' final; any other code is used directly as a Cons index.
            Select Case syllable.Final
                Case 0
                    finalCons = ""
                Case 8
                    finalCons = .Final(2)
                Case 9
                    finalCons = .Final(0)
                Case 14
                    finalCons = .Final(1)
                Case Else
                    finalCons = .Cons(syllable.Final)
            End Select

            Dim main As String = ""
            Dim extra As String = ""
            If initialCons > 0 And initialCons < .Cons.Length Then main &= .Cons(initialCons)
            If subsequentCons > 0 And subsequentCons < .Cons.Length Then main &= .Cons(subsequentCons)
            If vowel < .Vowel.Length And Not bare Then main &= .Vowel(vowel)
            main &= finalCons
            main &= .Tone(syllable.Tone)

            extra = main

            ' Each extra code appends a marker after the syllable; &H1C instead writes the
            ' syllable twice, joined by &HAD.
            Select Case syllable.Extra
                Case 3
                    extra &= .Etc
                Case &H1C
                    extra &= Chr(&HAD) & main
                Case &H1D
                    extra &= .Abbr
                Case &H1F
                    extra &= .Dot
            End Select

            ' A syllable with neither a vowel nor an extra code gets a marker: " -?- " when
            ' Initial is also 0, otherwise "oh".
            If syllable.Vowel = 0 And syllable.Extra = 0 Then
                If syllable.Initial = 0 Then
                    extra &= " -?- "
                Else
                    extra &= "oh"
                End If
            End If

            block &= extra

            Return block
        End With
    End Function

    Public Function RomanizePhrase(ByVal s As String) As String

        Dim p, reply As String
        Dim e As UInt32
        Dim blank As String = " "
        Dim hyphen As String = Chr(&HAD)
        Dim conv As Boolean = False
        Dim delimiter, delimiter2 As String
        Dim pa() As String
        Dim laoString As New LaoString
        Dim laoEntry As New LaoWordEntry("", "", False)
        Dim romanWord As String

        delimiter = ChrW(&H200B)
        delimiter2 = delimiter & delimiter

        ' Bit 0 of Options.WordList chooses between per-syllable romanization (bit clear) and
        ' dictionary words (bit set).
        If (Options.WordList And 1) = 0 Then
            s = BreakAtSyllables(s)
            pa = Split(s, delimiter, -1, CompareMethod.Binary)

            For e = 0 To pa.Count - 1
                ' reply starts as Nothing, which &= treats as empty; a blank goes before every
                ' piece, and the final Trim removes the leading one.
                reply &= blank & RomanizeSyllable(pa(e))
            Next
        Else
            s = LaoDictionary.SplitLaoByWords(s, True, False)
            pa = Split(s, delimiter, -1, CompareMethod.Binary)

            For e = 0 To pa.Count - 1
                ' The &HAD character is stripped before lookup, so dictionary keys are matched
                ' without it.
                laoString.Word = pa(e).Replace(hyphen, "")
                If LaoDictionary.Dict.TryGetValue(laoString, laoEntry) Then
                    p = laoEntry.Key
                    ' If RomanFromKey throws, the word goes to RomanizeSyllable, as a word missing
                    ' from the dictionary does; any "-" in a dictionary romanization becomes &HAD.
                    Try
                        romanWord = RomanFromKey(p, Options.SortMethod)
                        reply &= blank & romanWord.Replace("-", hyphen)
                    Catch ex As Exception
                        reply &= blank & RomanizeSyllable(laoString.Word)
                    End Try
                Else
                    reply &= blank & RomanizeSyllable(laoString.Word)
                End If
            Next
        End If

        Return Trim(reply)

    End Function

End Module
