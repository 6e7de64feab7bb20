Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Text

Module LaoStrings

    Private Const AllSuffixes As String = "ກະກັກາກຳກິກີກຶກືກຸກູກົກຽກໍກ່ກ້ກ໊ກ໋ກ໌ກຯກໆ"

    Private Declare Function GetDesktopWindow Lib "user32.dll" () As IntPtr

    ' Partial function: To browse String Functions in Laotype, search: Function|Sub *(

#Region "Laotype String Functions"

    'EXPORT: Break a Lao string into an array of syllables and intervening non-Lao strings
    ' Returns array where Odd entries: spaces/punctuation, Evem entries: BreakAtSyllables(Lao text)

    Function Segments(s As String) As String()
        'Remove leading and trailing U+200B 
        Dim Leading As New Regex("^\u200B+")
        ' Stripped here so they land neither in the first gap nor in the last match.
        Dim Trailing As New Regex("\u200B+$")
        s = Leading.Replace(s, "")
        s = Trailing.Replace(s, "")

        'Get index and length of each matching string
        'NB match includes syllables and final punctuation/vowel
        Dim LaoSegPattern As String = "(\p{IsLao}[\p{IsLao}\u200B\-\x1f\xad\xb7]*\.?)"
        Dim LaoSeg As New Regex(LaoSegPattern)
        Dim Segmts As String()
        Dim Matches As MatchCollection = LaoSeg.Matches(s)
        Dim J, J2 As Integer
        Dim I As Integer
        Dim Ndx As Integer

        'Allocate array size (array bottom = 0)
        Ndx = 2 * Matches.Count
        ' ReDim takes the upper bound, so there are 2n+1 slots. Even slots hold the text before,
        ' between and after the n Lao matches, and odd slots hold the matches. E.g. "ab ກາ cd"
        ' gives {"ab ", "ກາ", " cd"}, and an empty string gives {""}.
        ReDim Segmts(Ndx)
        J = 0 'Segmt array index
        J2 = 1 'String index

        'Make array
        For I = 0 To Matches.Count - 1


            ' Index is 0-based and Mid is 1-based; adjacent matches leave an empty gap.
            If Matches(I).Index + 1 > J2 Then
                Segmts(J) = Mid(s, J2, Matches(I).Index + 1 - J2)
            Else : Segmts(J) = ""
            End If

            Segmts(J) = Trailing.Replace(Segmts(J), "")
            Segmts(J + 1) = Matches(I).Value
            J += 2
            ' J2 moves to the 1-based position just past this match.
            J2 = Matches(I).Index + Matches(I).Length + 1
        Next I

        If J2 <= s.Length Then
            Segmts(J) = Mid(s, J2)
        Else : Segmts(J) = ""
        End If

        Return Segmts

    End Function
    'EXPORT: Remove syllable breaks and separators from a string
    Function JoinSyllables(s As String) As String
        'HIDEFROMEXPORTS
        Dim KillAnyLeftOver As New Regex("[\u200B\xAD\x1F\xB7]")
        Return KillAnyLeftOver.Replace(s, "")
    End Function

    'EXPORT: Convert ALL wordbreaks to breaks at syllables. ZWB-mark punctuation
    ' and end of any stray word start with ZWB

    Function InsertAllBreaks(s As String) As String


        'Get index and length of each matching string
        Dim AllLao As New Regex("\u200B\u200B\p{IsLao}+")
        Dim matches As MatchCollection = AllLao.Matches(s)
        Dim J As Integer

        For J = 0 To matches.Count - 1
            Dim OrigWord As String = matches(J).Value
            Dim BrokenWord As String = ChrW(&H200B) & BreakAtSyllables(OrigWord)
            ' Every occurrence of this whole word is replaced, not the start of a longer word, and
            ' the double ZWB becomes one.
            s = Regex.Replace(s, Regex.Escape(OrigWord) & "(?!\p{IsLao})", BrokenWord)

        Next J

        'NB The BreakAtSyllables(OrigWord) returns OrigWord when it is something like
        'ຯລຯ, ie an unbreakable syllable string.
        'Therefore do not remove ALL the breaks BreakAtSyllables might have added at start and end

        Dim KillEndStrayVowel As New Regex("^\u200B+")
        s = KillEndStrayVowel.Replace(s, "")

        'This is how prebroken space is identified in LaoType, space or punctuation after a ZWB, all else having one ZWB before Lao.
        Dim KillPreBrokeEndPunct As New Regex("\u200B(?=[ຯໆ\.])")
        s = KillPreBrokeEndPunct.Replace(s, "")


        Return s


    End Function
    'EXPORT: Break a Lao string into syllables separated by U+200B
    Function BreakAtSyllables(s As String) As String

        Dim keep As New Regex("\u200B(?=[ຯໆ\.])")

        ' Old breaks are removed first so none are doubled.
        s = JoinSyllables(s)
        Dim Sep As String = ChrW(&H200B)

        Dim N As Integer 'Length of next syllable
        Dim BreakString As String = ""

        While s <> ""
            N = NextSyllable(s) 'Length of next syllable
            ' The separator goes only between pieces, never at either end.
            If BreakString <> "" Then BreakString = BreakString & Sep
            BreakString = BreakString & Mid(s, 1, N)
            s = Mid(s, N + 1)

        End While

        ' No break is left before ຯ, ໆ or a period, so they stay on the syllable before.
        Return keep.Replace(BreakString, "")
    End Function
    'EXPORT: Compute no. of LaoType format syllables
    Function SyllableCount(s As String) As Integer
        'Delete Chr(183), IVFT separator
        s = s.Replace(Chr(183), "")
        s = JoinSyllables(s)
        Dim Ndx As Integer = 0
        Dim N As Integer 'No of letters in next syllable

        While s <> ""
            N = NextSyllable(s)
            Ndx = Ndx + 1
            s = Mid(s, N + 1)

        End While
        Return Ndx
    End Function
    'EXPORT: Given a string of Lao starting at a syllable break,
    'skip to the start of the next syllable and check its validity

    Function NextSyllable(s As String, Optional lookAhead As Integer = 0) As Integer
        'Returns the length of the syllable at the start of s,
        'at least 1 when lookAhead = 0

        Dim N As Integer = Initialization.SyllablePattern.Match(s).Value.Length
        ' Give back the last letter when the match is over 2 letters, stops short of the end, and
        ' ends in a code point below U+0EB0, and what is left would then start with no syllable
        ' longer than 1. That letter can then begin the next syllable. lookAhead stops this check
        ' after one level, and at that level a result of 0 also counts as too short.
        If lookAhead < 1 AndAlso (N > 2 And N < s.Length) AndAlso AscW(s.Substring(N - 1)) < &HEB0 AndAlso NextSyllable(s.Substring(N), lookAhead + 1) <= 1 Then N -= 1

        ' Only the top-level call is raised to at least 1, so loops over NextSyllable always move
        ' on, taking an unmatched letter as a one-letter piece.
        If lookAhead = 0 And N <= 0 Then N = 1
        Return N

    End Function

    Function BuildSyllablePattern() As String

        ' The carrier ກ only makes the combining marks readable here; Replace strips it so the
        ' pattern holds the bare marks.
        Dim NoA As String = Replace("ກັກ", "ກ", "")
        Dim NoAU As String = Replace("ກົກ", "ກ", "")
        Dim HoA As String = "[" & Replace("ກັກົ", "ກ", "") & "]"
        Dim Ho As String = "[ກ-ລສຫອຮໜໝ]"
        Dim CloseLog As String

        Dim L1 As String = "[ງຍນມຣລວຼ]"
        Dim ConsInit As String = "((ຫ" & L1 & ")|(" & Ho & "[ຣວ]?)|(ວ))"
        Dim Low As String = "[ກດບງຍນມວ]"
        Dim MaiSikang As String = "[·]?"
        Dim Lw As String = "[ລສ]"
        Dim Vow1 As String = "[ເແໂໃໄ]"
        Dim Vow1Part As String = "[ເແໂ]"
        Dim A As String = "າ"
        Dim Wyo As String = "[ວຽອ]"
        Dim NoV As String = "[" & Replace("ກິກີກຶກືກຸກູ", "ກ", "") & "]"
        Dim NoUm As String = Replace("ກຳ", "ກ", "")
        Dim NoA2 As String = "[" & Replace("ກຶກື", "ກ", "") & "]"
        Dim NoW As String = Replace("ກໍ", "ກ", "")
        Dim NoI As String = "[" & Replace("ກິກີ", "ກ", "") & "]"
        Dim Ta As String = "[" & Replace("ກ່ກ້ກ໊ກ໋ກ໌", "ກ", "") & "]?"
        Dim NotSuff As String = "[" & Replace(AllSuffixes, "ກ", "") & "]"
        ' A syllable may end with ຯ, ໆ or ໌ and a period, but must then be at the end or not be
        ' followed by a mark from AllSuffixes, so a trailing vowel or tone mark is never split
        ' off.
        CloseLog = "[ຯໆ໌]?\.?($|(?!" & NotSuff & "))"
        Dim Syllable() As String = {
            "ເ" & ConsInit & NoA2 & Ta & "ອ" & Low & CloseLog,
            "ເ" & ConsInit & NoA2 & Ta & "ອ" & CloseLog,
            ConsInit & Ta & "ະ" & CloseLog,
            ConsInit & HoA & Low & CloseLog,
            ConsInit & Ta & Wyo & Low & CloseLog,
            ConsInit & HoA & Ta & Low & CloseLog,
            ConsInit & Ta & A & Low & CloseLog,
            ConsInit & Ta & A & CloseLog,
            ConsInit & NoA & "?" & Wyo & Ta & Low & CloseLog,
            ConsInit & NoV & Ta & Low & CloseLog,
            ConsInit & NoV & Ta & CloseLog,
            ConsInit & Ta & NoUm & CloseLog,
            ConsInit & NoW & Ta & CloseLog,
            ConsInit & NoAU & Ta & "ວະ?" & CloseLog,
            "ເ" & ConsInit & NoA & Ta & Low & CloseLog,
            "ເ" & ConsInit & NoAU & Ta & "າ" & CloseLog,
            "ເ" & ConsInit & NoI & Ta & Low & CloseLog,
            "ເ" & ConsInit & NoI & Ta & CloseLog,
            "ເ" & ConsInit & Ta & "າະ" & CloseLog,
            Vow1Part & ConsInit & Ta & "ະ" & CloseLog,
            Vow1Part & ConsInit & NoA & Ta & Low & CloseLog,
            Vow1Part & ConsInit & Ta & Low & CloseLog,
            Vow1Part & ConsInit & MaiSikang & Low & CloseLog,
            Vow1 & ConsInit & Ta & CloseLog,
            Vow1Part & ConsInit & NoA & "ຽະ?" & CloseLog,
            ConsInit & NoA & Ta & Wyo & Low & CloseLog,
            ConsInit & HoA & Lw & CloseLog,
            ConsInit & HoA & Ta & Lw & CloseLog,
            "ຯລຯ"
        }

        Dim S As String = ""
        Dim P As String = "^("
        For Each pattern As String In Syllable
            S = S & P & "(" & pattern & ")"
            P = "|"
        Next
        ' The alternatives form one anchored group "^((p1)|(p2)|...)". The regex takes the first
        ' alternative that matches, not the longest, so list order decides between overlapping
        ' shapes.
        S = S & ")"
        Return S
    End Function
    'EXPORT: Make the sort key for a string of one or more Lao words. The words are expected
    ' to be separated by punctuation or special characters.

    Function LaoSortKey(s As String, Optional SortAs As UInteger = 0) As String

        'If not Lao sortkey,return word itself
        Dim Lc As Integer
        Dim RawKey As String = ""
        ' Bit 16 means s is already a key: return its word, using the low three bits as the
        ' method.
        If (SortAs And 16) <> 0 Then Return WordFromKey(s, SortAs And 7)

        Dim Segmts As String() = Segments(s)
        For Lc = 0 To Segmts.Length - 1

            ' Even slots are non-Lao gaps; blank gaps add nothing to the key.
            If Lc Mod 2 = 0 Then 'non-Lao string
                If Trim(Segmts(Lc)) <> "" Then RawKey &= NonLaoKey(Segmts(Lc))
            Else        'Lao string
                RawKey &= LaoKey(Segmts(Lc), SortAs)
            End If

        Next Lc
        Return RawKey

    End Function
    'EXPORT: Clean up input for non-Lao syllables
    Private Function NonLaoKey(s As String)

        s = Trim(s)
        If s = "" Or s = "-" Then Return "x00.00.00.00.0.00"
        Dim C As UInteger
        If s = "" Then C = 0 Else C = Asc(s)
        ' Only the first character's code goes in, padded to three digits so that codes from 100 up
        ' sort after lower ones. E.g. "A1" gives "x99.065.00.00.0.00".
        Return "x99." & C.ToString("000") & ".00.00.0.00"

    End Function
    'EXPORT: Get the key for LaoDictionary sort of a Lao syllable or phrase
    Function LaoKey(s As String, SortAs As UInteger) As String
        Dim Syls As String()
        Dim Sy As Integer

        Dim Ky As String = ""
        If SortAs = 0 Then

            'Look in dictionary
            s = JoinSyllables(s) 'Remove breaks
            Dim H As LaoWordEntry
            Dim Word As New LaoString(s)
            H = New LaoWordEntry("", "", False)
            If LaoDictionary.Dict.TryGetValue(Word, H) Then Return H.Key

        End If

        'Break at breakable spaces and try whole phrase
        If s.Contains(Chr(&HAD)) Then
            Syls = s.Split(Chr(&HAD))
            For Sy = 0 To Syls.Count - 1
                Ky &= SyllableKeys(Syls(Sy), SortAs)
            Next Sy
        Else : Ky = SyllableKeys(s, SortAs)
        End If


        Return Ky

    End Function
    'EXPORT: Get the keys for a Lao phrase
    Function SyllableKeys(s As String, Optional sortAs As UInteger = 0) As String
        Dim KillMidBreak As New Regex("\u200B(?=[ຯໆ\.])")
        Dim KillStrayVowel As New Regex("^\u200B+")

        Dim Ky As String = ""
        s = KillStrayVowel.Replace(s, "") 'Remove start ZWB
        s = KillMidBreak.Replace(s, "") 'Remove false breaks appended to end punctuation
        Dim I As Integer, SegKey As String
        ' The length check comes before appending, so the last syllable's key can take the total
        ' past 255.
        While s <> "" And Ky.Length < 255

            I = NextSyllable(s) 'See if the next syllable is good
            If I <= 0 Then Exit While
            Dim Syll As New Syllable(s.Substring(0, I))
            SegKey = Syll.SortKey(sortAs)

            If SegKey <> "" Then Ky &= SegKey

            s = Mid(s, 1 + I)
        End While
        Return Ky

    End Function

    'EXPORT: Swap the final and tone fields of each syllable key

    Function SortIVFT(s As String) As String
        If s = "" Then Return s
        ' s must start with "x"; dropping it leaves one piece per syllable key.
        Dim Keys As String() = Split(Mid(s, 2), "x")
        Dim Ky As String = ""

        Dim Ndx As Integer
        For Ndx = 0 To UBound(Keys)
            Dim Key As String() = Split(Keys(Ndx), ".")
            ' Keys whose first field is 99 or 00 come from NonLaoKey and are kept as they are;
            ' every other key needs at least four fields.
            If Key(0) = "99" Or Key(0) = "00" Then
                Ky = Ky & "x" & Keys(Ndx)
            Else
                ' Fields 2 and 3 trade places, e.g. "x12.05.00.03.0.00" becomes
                ' "x12.05.03.00.0.00".
                Dim T As String = Key(2)
                Dim F As String = Key(3)
                Key(2) = F
                Key(3) = T
                Ky = Ky & "x" & Join(Key, ".")
            End If
        Next Ndx

        Return Ky

    End Function
    'EXPORT: Get the syllable string(s) for a LaoKey() output, NOT phrase or word.
    Function WordFromKey(keyString As String, Optional Method As UInteger = 0,
                         Optional MarkFinal As Boolean = False) As String

        Dim Word As String = ""

        Dim Parts As String() = keyString.Split("x"c)
        If Parts.Length = 0 Then Return Nothing

        Dim J As Integer
        ' Parts(0), the text before the first "x", is never used.
        For J = 1 To Parts.Length - 1

            If Parts(J) <> "" Then
                If Word <> "" Then Word &= "-"
                Word &= Syllable.SyllableFromKey(Parts(J), Method, MarkFinal)

            End If
        Next J

        Return Word

    End Function
    'EXPORT: Get the romanized Lao for a LaoKey() output, NOT phrase or syllable or word
    Function RomanFromKey(keyString As String, Optional Method As UInteger = 0) As String

        Dim RomanString As String = ""
        Dim C As String = "ກງຍດນບມວ"
        Dim E As String() = {"k", "ng", "y", "t", "n", "p", "m", "w"}
        Dim Temp As String
        Dim J As Integer
        Dim post As Integer
        Dim Parts As String() = keyString.Split("x"c)
        Dim Final As String = ""
        If Parts.Length = 0 Then Return Nothing

        For J = 1 To Parts.Length - 1

            If Parts(J) <> "" Then

                Temp = Syllable.SyllableFromKey(Parts(J), Method, True)
                post = InStr(Temp, Chr(183)) 'Mai sikang
                ' The final is the one character after Chr(183), so a Chr(183) at the very end
                ' gives no final.
                If post > 0 And post < Temp.Length Then
                    Final = Temp.Substring(post, 1)
                    Temp = Temp.Substring(0, post - 1)
                    post = InStr(C, Final)
                    ' Finals map by position in C to E, e.g. ງ to "ng"; any other letter after the
                    ' mark is dropped.
                    If post > 0 Then Final = E(post - 1) Else Final = ""
                Else : Final = ""
                End If

                ' Romanized syllables are joined with Chr(&HAD).
                If RomanString <> "" Then RomanString &= Chr(&HAD)
                RomanString &= Romanization.RomanizeSyllable(Temp) & Final

            End If
        Next J

        Return RomanString

    End Function
    'EXPORT: The character n places into the Thai-Lao block (U+0E00), e.g. 160 gives U+0EA0
    Function thorLaoStr(n As Integer) As String
        Return ChrW(&HE00 + n)
    End Function
    'EXPORT: Clean any other character out of a Laotext string
    Function TrimLao(sLao As String) As String
        Dim KillSeparators As New Regex("[\u200B\xAD\x1F\xB7\x20\x2D]")
        Return KillSeparators.Replace(sLao, "")

    End Function

#End Region

#Region "MsgBoxes"
    'EXPORT: A Messagebox that supports Lao text

    Function Notify(sIn As String, Optional Centred As Boolean = True,
                 Optional Thai As Boolean = False) As MsgBoxResult
        'OKOnly result only for function
        Dim sL As Integer = sIn.Length
        Dim sStr As String
        ' An empty string shows a placeholder instead of a blank dialog.
        If sL > 0 Then sStr = sIn Else sStr = "(empty string)"

        If Thai Then
            Dim msgForm As New ThaiMsg(sStr, Centred, False)
            Return msgForm.ShowDialog()
        Else
            Dim msgForm As New LaoMsg(sStr, Centred, False)
            Return msgForm.ShowDialog()
        End If

    End Function
    'EXPORT: Thai Message
    Function NotifyThai(s As String)
        Return Notify(s, True, True)

    End Function
    'EXPORT: A boolean messagebox
    Function YesNo(s As String, Optional Thai As Boolean = False) As MsgBoxResult


        If Thai Then

            Dim msgForm As New ThaiMsg(s, True, True)
            Return msgForm.ShowDialog()
        Else
            Dim msgForm As New LaoMsg(s, True, True)
            Return msgForm.ShowDialog()
        End If
    End Function
    'EXPORT: A boolean Thai messagebox
    Function YesNoThai(s As String) As MsgBoxResult
        Return YesNo(s, True)
    End Function

#End Region

#Region "Utils"
    'EXPORT: After binary read, trim Nuls
    Function TrimNuls(s As String) As String
        'For post-reading trimming

        Dim nulPos As Integer = InStr(s, vbNullChar)
        If nulPos > 0 Then
            ' Everything from the first NUL on is dropped, e.g. "ab" & NUL & NUL gives "ab".
            Return s.Substring(0, nulPos - 1)
        End If
        Return s

    End Function
    'EXPORT: Before binary save, add Nuls
    Function PadNuls(s As String, Optional bfLen As Integer = 32) As String
        'For pre-writing padding
        Return s & StrDup(bfLen - s.Length, vbNullChar)
    End Function
    'EXPORT: 
    Function StrToByteArray(str As String) As Byte()
        Dim encoding As New System.Text.UnicodeEncoding
        ' UnicodeEncoding.GetBytes writes UTF-16 little-endian with no byte order mark, two bytes
        ' per character, so the default 32 characters give 64 bytes.
        Return encoding.GetBytes(str)
    End Function
    'EXPORT:
    Function BinaryLaoWord(s As String, Optional bfLen As Integer = 32) As Byte()
        'Write
        Return StrToByteArray(s & StrDup(bfLen - s.Length, vbNullChar))
    End Function
    'EXPORT:
    Function ByteArrayToStr(b() As Byte) As String
        Dim encoding As New System.Text.UnicodeEncoding
        Dim constr As String = encoding.GetString(b)

        'truncate string after null character
        Dim nulPos As Integer = InStr(constr, vbNullChar)
        If nulPos > 0 Then
            constr = Left(constr, nulPos - 1)
        End If

        ' TrimEnd also strips trailing whitespace, which TrimNuls keeps.
        Return constr.TrimEnd()
    End Function

#End Region

End Module
