Option Explicit On
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections.Generic

''' <summary>Unicode strings used by the LaoDictionary class </summary>
Public Class LaoString
    Implements IComparer, IComparable

    ''' <summary>
    ''' Dict orders its keys by this field, so Word must not change while the object is a key in
    ''' Dict. The one reused for lookups in the split routines is never added.
    ''' </summary>
    Public Word As String

    Public Overrides Function ToString() As String
        Return Word
    End Function

    Public Sub New(ByVal w As String)
        Word = w
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Ordinal comparison matches by exact UTF-16 code units, so two spellings that differ only in
    ''' character order or normalization are different words.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sx As LaoString = CType(x, LaoString)
        Dim sy As LaoString = CType(y, LaoString)
        Return (String.CompareOrdinal(sx.Word, sy.Word))
    End Function

    ''' <summary>
    ''' SortedDictionary falls back to this IComparable implementation, so all Dict lookups use the
    ''' same ordinal order as Compare.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim w As LaoString = DirectCast(obj, LaoString)
        Return (String.CompareOrdinal(Word, w.Word))
    End Function

End Class

''' <summary>Definition of LaoDictionary entries in LaoDictionary class</summary>
Public Class LaoWordEntry

    Public Split As String
    Public Key As String
    Public Custom As Boolean

    Public Overrides Function ToString() As String
        Return Split
    End Function

    ''' <summary>
    ''' With no arguments the entry has empty strings and Custom False.
    ''' </summary>
    Public Sub New(Optional ByVal s As String = "", Optional ByVal k As String = "", Optional ByVal c As Boolean = False)
        Split = s
        Key = k
        Custom = c
    End Sub

End Class

''' <summary>
''' Holds the word list shared by the whole application. All members are Shared, so a second Read
''' replaces the list for every caller.
''' </summary>
Public Class LaoDictionary

    '   Key = Lao word   (unicode string with diacritics in logical order crossing syllables)
    '   Value = LaoWordEntry object : contains split, key and custom word flag (default False)

    Public Shared Dict As New SortedDictionary(Of LaoString, LaoWordEntry)

    ''' <summary>
    ''' Settings.SortMethod: IVFT selects sortkey2 in Read.
    ''' </summary>
    Public Enum SortMethods
        IFVT = 1
        IVFT = 2
    End Enum

    ''' <summary>
    ''' Row count from a separate COUNT query; it is not updated when words are added or removed
    ''' later.
    ''' </summary>
    Public Shared DictSize As Integer
    Public Shared nRanges As Integer
    Public Shared nStart(40) As Integer
    Public Shared nCount(40) As Integer
    ''' <summary>
    ''' Length of the longest word loaded. SplitLao never looks further ahead than this.
    ''' </summary>
    Public Shared qMax As Integer

    '#############################################################################

    Public Shared Sub Read()

        Dim CustomFlag As Boolean

        '   Read the relevant words from the Access database

        Dim sWordList As String = Initialization.WordListFilter(Initialization.Options.WordList)
        ' Clearing first makes a reload replace the list instead of merging into it.
        Dict.Clear()
        Dim dbConnection As OleDbConnection = Initialization.ConnectCyteNexDatabase(False)
        dbConnection.Open()

        'Get dictionary size

        Dim sSQL As String = "SELECT Count(*) FROM LaoWords WHERE (" & sWordList & ")"
        Dim dbCommand As New OleDbCommand(sSQL, dbConnection)
        DictSize = CInt(dbCommand.ExecuteScalar)

        'Get and process words

        qMax = 0

        ' The key column must stay at index 2 whichever sort method is chosen, because the loop
        ' reads the key with GetString(2).
        If Initialization.Options.SortMethod = SortMethods.IVFT Then
            sSQL = "SELECT tword,splitword,sortkey2,custom AS sortkey" & vbCrLf
        Else
            sSQL = "SELECT tword,splitword,sortkey,custom" & vbCrLf
        End If

        sSQL &= vbCrLf & _
                "FROM LaoWords" & vbCrLf & _
                "WHERE (" & sWordList & ")" & vbCrLf & _
                "ORDER BY word"

        dbCommand.CommandText = sSQL
        Dim dbReader As OleDbDataReader = dbCommand.ExecuteReader

        Dim sWord As String
        Dim sSplit As String
        Dim sKey As String
        Dim w As LaoString
        Dim LE As LaoWordEntry

        Try
            Do While dbReader.Read
                ' GetString throws on a null value, so tword, splitword and the key column must be
                ' filled in every selected row.
                sWord = dbReader.GetString(0)
                sSplit = dbReader.GetString(1)
                sKey = dbReader.GetString(2)
                ' A null or non-Boolean custom value is read as a built-in word, not a user word.
                Try
                    CustomFlag = dbReader.GetBoolean(3)
                Catch ex As Exception
                    CustomFlag = False
                End Try
                w = New LaoString(sWord)
                LE = New LaoWordEntry(sSplit, sKey, CustomFlag)
                ' Add throws if two rows share the same tword. The load then stops with Dict only
                ' partly filled.
                Dict.Add(w, LE)
                If sWord.Length > qMax Then qMax = sWord.Length
            Loop
        Finally
            'Tidy up

            dbReader.Close()
            dbConnection.Close()

            dbConnection.Dispose()
        End Try

    End Sub

    '#######################################################################################

    Public Shared Function SplitLaoByWords(ByVal s As String, Optional ByVal allBreaks As Boolean = False, Optional ByVal subString As Boolean = False) As String

        ' Returns s with U+200B zero-width spaces marking word boundaries. Pref goes before a word
        ' found in Dict and DPref before text with no match.
        Dim Pref As String = ChrW(&H200B)
        ' DPref is built before Pref is cleared, so a top-level call still uses two marks for
        ' unmatched text unless allBreaks makes it equal to Pref.
        Dim DPref As String = Pref & Pref

        Dim sSub As New LaoString
        Dim LEzero As New LaoWordEntry

        ' Only the outermost call joins syllables and omits the leading mark. Recursive calls pass
        ' subString True.
        If Not subString Then
            Pref = ""
            s = LaoStrings.JoinSyllables(s) ' treat any multi-ordinal strings as from Break button
        End If

        If allBreaks Then DPref = Pref

        ' select length

        Select Case s.Length
            Case 0      'if empty, just return
                Return s
            Case 1
                ' The ellipsis, repetition sign and full stop are never given a break mark of
                ' their own.
                If allBreaks Or "ຯໆ.".Contains(s) Then
                    Return s
                End If
                Return DPref & s
            Case Else
                ' Leading punctuation is kept and the rest is split, so "ໆX..." becomes "ໆ"
                ' followed by the split of "X...".
                If "ຯໆ.".Contains(Left(s, 1)) Then
                    Return Left(s, 1) & SplitLaoByWords(s.Substring(1), allBreaks, True)
                ElseIf s.Length = 2 Then
                    sSub.Word = s
                    If Dict.TryGetValue(sSub, LEzero) Then
                        Return Pref & LEzero.Split
                    Else
                        Return DPref & s
                    End If
                Else
                    Dim nSyllable As Integer
                    Dim nMax As Integer

                    ' Exact matches are tried from at most 31 characters down to 2.
                    If s.Length <= 31 Then
                        nMax = s.Length
                    Else
                        nMax = 31
                    End If

                    Dim sSplit As String = ""
                    Dim sSplit1 As String = ""
                    Dim sSplit2 As String = ""
                    Dim n2, n1 As Integer

                    ' first try for exact match with dictionary word

                    For nSyllable = nMax To 2 Step -1
                        ' The longest prefix is tried first, so a longer dictionary word wins over
                        ' a shorter word it starts with.
                        sSub.Word = s.Substring(0, nSyllable)
                        If Dict.TryGetValue(sSub, LEzero) Then 'Found an exact match
                            If nSyllable = s.Length Then 'If exact match is whole string, we're done
                                Return Pref & LEzero.Split
                            End If
                            ' TestNext needs nSyllable < s.Length, which the whole-string check
                            ' above guarantees.
                            Select Case TestNext(s, nSyllable)
                                Case 4  'Lao ellipsis or repetition sign follows
                                    Return Pref & LEzero.Split & s.Substring(nSyllable, 1) &
                                       SplitLaoByWords(s.Substring(nSyllable + 1), allBreaks, True)
                                Case 3 'another valid syllable, so must be end of word
                                    ' The longest match followed by a valid syllable start is
                                    ' accepted at once, without trying shorter prefixes.
                                    Return Pref & LEzero.Split & SplitLaoByWords(s.Substring(nSyllable), allBreaks, True)
                                Case 2 'if char is not a valid syllable start, go to next word(shrink)
                                    ' Only the first, and so longest, match followed by
                                    ' punctuation is kept.
                                    If sSplit2 = "" Then
                                        n2 = nSyllable
                                        sSplit2 = LEzero.Split
                                    End If
                                Case 1 ' if next char is a vowel or tone mark, save this word if first time
                                    If sSplit = "" Then
                                        n1 = nSyllable
                                        sSplit = LEzero.Split
                                    End If
                            End Select
                        End If
                    Next

                    ' try for matching dictionary word plus delimiter

                    If sSplit2 <> "" Then
                        ' A match followed by punctuation is preferred over the unmatched-prefix
                        ' search below.
                        Return Pref & sSplit2 & SplitLaoByWords(s.Substring(n2), allBreaks, True)
                    End If

                    ' now look for match plus valid syllable

                    ' try first going from right to left allowing breaks
                    ' then try exact matches

                    If allBreaks Then

                        ' next look for Lao punctuation between words

                        nSyllable = LaoStrings.NextSyllable(s, 0)
                        ' With allBreaks, when no word fits at the start, the first nSyllable
                        ' characters are emitted as one unit and the rest is split again.
                        If nSyllable > 1 Then
                            Return Pref & Left(s, nSyllable) & SplitLaoByWords(s.Substring(nSyllable), True, True)
                        End If
                    End If

                    Dim nLen As Integer

                    ' now try other matches

                    For nSyllable = 1 To Len(s) - 2
                        ' Each pass treats the first nSyllable characters as unmatched text and
                        ' looks for a dictionary word starting right after them.
                        If allBreaks Then
                            nLen = LaoStrings.NextSyllable(s.Substring(nSyllable), 0)
                            If nLen > 1 Then
                                Return Pref & Left(s, nSyllable) & SplitLaoByWords(s.Substring(nSyllable), True, True)
                            End If
                        End If
                        For n2 = 2 To 32
                            ' Candidate lengths run from 2 to 32 and stop at the end of the
                            ' string.
                            If (nSyllable + n2) > Len(s) Then
                                Exit For
                            End If
                            sSub.Word = s.Substring(nSyllable, n2)
                            If Dict.TryGetValue(sSub, LEzero) Then 'Found an exact match
                                If (nSyllable + n2) = Len(s) Then 'If exact match is end of string, we're done
                                    ' The word ending the string is inserted as typed, not in its
                                    ' split form.
                                    Return DPref & Left(s, nSyllable) & ChrW(&H200B) & s.Substring(nSyllable)
                                End If
                                ' Safe index: the check above ensures the match ends before the
                                ' last character.
                                n1 = AscW(s.Substring(nSyllable + n2, 1))
                                ' A match followed by a dependent vowel (U+0EB0–U+0EBF) or a tone
                                ' mark (U+0EC8–U+0ECF) ends inside a syllable and is skipped.
                                If n1 >= &HEB0 And n1 < &HEC0 Then Continue For
                                If n1 >= &HEC8 And n1 < &HED0 Then Continue For
                                Return DPref & Left(s, nSyllable) & SplitLaoByWords(s.Substring(nSyllable), allBreaks, True)
                            End If
                        Next
                    Next

                End If
                ' No dictionary word found anywhere: the whole remainder becomes one segment.
                If allBreaks Then
                    Return Pref & s
                Else
                    Return DPref & s
                End If
        End Select

    End Function

    '#######################################################################################

    Public Shared Function TestNext(ByVal s As String, ByVal n As Integer) As Integer 'Test for word delimiters

        ' AscW reads only the first character at position n, so n must be less than s.Length.
        Dim c As Integer = AscW(s.Substring(n))
        ' Codes: 4 for repetition or ellipsis sign, 1 for vowel or tone mark, 3 for a new
        ' syllable, 2 otherwise.
        If c = &HEC6 Or c = &HEAF Then Return 4
        'if Lao repetition or ellipsis sign return 4
        If c >= &HEB0 And c < &HEC0 Then Return 1
        'if dependent vowel return 1
        If c >= &HEC8 And c < &HED0 Then Return 1
        'if tone mark return 1
        If LaoStrings.NextSyllable(s.Substring(n), 0) > 1 Then Return 3
        Return 2 'otherwise Punctuation

    End Function

    '#############################################################################

    Private Shared Function SplitLao(ByVal s As String, ByRef SplitStatus As Integer) As String

        'Exact match with dictionary word:              SplitStatus = 0
        'Match + trailing independent vowel:            SplitStatus = 1 
        'Match + valid syllable end (graphic check):    SplitStatus = 2 
        'Graphic syllable end:                          SplitStatus = 3
        'Otherwise                                      SplitStatus = 4

        'The function "fails" if the status > 2
        'In this case, the returned string is just one syllable, and 0, 1, or 2(non-zero) characters for delimiters
        'Otherwise, if it "succeeds" the output is in Dictionary form with single characters separating the Lao words.

        Dim sSub As New LaoString
        Dim LE As New LaoWordEntry
        Dim n, nDelim2 As Integer
        Dim sDelim, s2, s1, sSplit, sSplit2 As String
        Dim n1, n2 As Integer

        ' Look for dictionary words in first qMax chars

        Dim nMax As Integer = qMax
        If nMax > s.Length Then nMax = s.Length
        ' qMax stays 0 until Read has run, so before that every input gives an empty string.
        If nMax = 0 Then Return ""

        ' First go for an exact match with a dictionary word

        sSplit = ""
        sSplit2 = ""
        For n = nMax To 1 Step -1
            ' Output tags each part with one letter: "w" for a dictionary word, and "z", "q" or
            ' "s" for a syllable part, following the status codes above.
            sSub.Word = s.Substring(0, n)
            If Dict.TryGetValue(sSub, LE) Then 'Found an exact match
                If n = s.Length Then 'If exact match is whole string, we're done
                    SplitStatus = 0
                    Return "w" & LE.Split
                Else 'Try to add more words to match
                    sDelim = ""
                    ' n < s.Length here, because a match covering the whole string has already
                    ' returned.
                    If "ຯໆ.".Contains(s.Substring(n, 1)) Then 'save punctuation for next match
                        sDelim = s.Substring(n, 1)
                        If n + 1 = s.Length Then
                            sSplit2 = ""
                            nDelim2 = 0
                        Else
                            sSplit2 = SplitLao(s.Substring(n + 1), nDelim2)
                        End If
                    Else
                        sSplit2 = SplitLao(s.Substring(n), nDelim2)
                    End If
                    ' In this first pass a word is accepted only if everything after it also
                    ' splits as exact dictionary words.
                    If nDelim2 = 0 Then
                        SplitStatus = 0
                        Return "w" & LE.Split & sDelim & sSplit2
                    End If
                End If
            End If
        Next

        ' without treating word end as a high-priority delimiter

        n1 = 0
        n2 = 0
        For n = nMax To 1 Step -1
            sSub.Word = s.Substring(0, n)
            If Dict.TryGetValue(sSub, LE) Then 'Found an approximate word 
                sDelim = ""
                If "ຯໆ.".Contains(s.Substring(n, 1)) Then 'save punctuation for next match
                    sDelim = s.Substring(n, 1)
                    If n + 1 = s.Length Then
                        sSplit2 = ""
                        nDelim2 = 0
                    Else
                        sSplit2 = SplitLao(s.Substring(n + 1), nDelim2)
                    End If
                Else
                    sSplit2 = SplitLao(s.Substring(n), nDelim2)
                End If
                ' This second pass also accepts a remainder that ends with status 1.
                If nDelim2 < 2 Then
                    SplitStatus = 0
                    Return "w" & LE.Split & sDelim & sSplit2
                End If
            End If
        Next

        '#######################################################################

        'treat this in parentheses as problems are occurring in Lao2Unicode

        Dim nLenPrefix As Integer = Initialization.SyllablePattern.Match(s).Value.Length

        Select Case nLenPrefix
            Case 0
                SplitStatus = 3
                ' Forcing at least one character ensures each recursive call gets a shorter
                ' string, so the recursion always ends.
                nLenPrefix = 1
                s1 = "z" 'Syllable part
            Case 1
                SplitStatus = 2 'invalid syllable start or '
                s1 = "q" 'Syllable part
            Case Else
                SplitStatus = 1
                s1 = "s"
        End Select

        s2 = s.Substring(0, nLenPrefix) 'Syllable part
        ' The recursive status is not used; SplitStatus reflects only this leading syllable.
        sSplit2 = SplitLao(s.Substring(nLenPrefix), nDelim2)
        Return s1 & s2 & sSplit2

    End Function

    '========================================================================================================================================================

    Public Shared Function AddWordToUserList(ByVal s As String, ByVal dbConnection As OleDbConnection, Optional ByVal Direct As Boolean = True) As Boolean
        ' Used when adding words directly or from Lao2Unicode converter (verified or foreign word, or when option chosen to add unrecognized words to user list)

        s = LaoStrings.JoinSyllables(s) ' treat any multi-ordinal strings as from Break button

        'Make entries in dictionary first

        Dim sDict As String = LaoStrings.BreakAtSyllables(s)
        Dim sKey As String = LaoStrings.SyllableKeys(s, 1UI)
        Dim sIVFT As String = LaoStrings.SortIVFT(sKey) 'in case sortkey2 sorting is selected
        Dim w As New LaoString(s)
        Dim wAlt As LaoString
        ' The entry is flagged Custom, which allows DeleteWordFromUserList to remove it later.
        Dim LE As New LaoWordEntry(sDict, sKey, True) 'New LaoWordEntry object for Dict entry
        If Initialization.Options.SortMethod = SortMethods.IVFT Then LE.Key = sIVFT

        Try 'Add to in memory database
            ' The word goes into Dict before the database, so a word already listed is refused
            ' without touching LaoWords.
            Dict.Add(w, LE)
        Catch ex As Exception
            If Direct Then MsgBox("That word is already listed!", MsgBoxStyle.Exclamation, MYCAPTION)
            Return False
        End Try

        'Make database entries

        Dim sLaoWords As String = "INSERT INTO LaoWords " & _
              "([word],[splitword],[sortkey],[sortkey2],[custom],[oldsp],[alt],[tword]) VALUES " & _
              "(?,?,?,?,True,False,False,?)"

        Dim dbCommand As New OleDbCommand(sLaoWords, dbConnection)
        ' OLE DB parameters are bound by position, not by name. They must be added in the same
        ' order as the ? marks: word, splitword, sortkey, sortkey2, tword.
        Dim cParameter As New OleDbParameter("match", LaoStrings.BinaryLaoWord(w.Word, 32))
        dbCommand.Parameters.Add(cParameter)
        dbCommand.Parameters.AddWithValue("splitword", sDict)
        dbCommand.Parameters.AddWithValue("sortkey", sKey)
        dbCommand.Parameters.AddWithValue("sortkey2", sIVFT)
        dbCommand.Parameters.AddWithValue("tword", w.Word)

        Dim Answer As Boolean

        Try 'Make a Dictionary entry
            ' The return value reflects only this insert. Failed alternate inserts below do not
            ' change it.
            Answer = (dbCommand.ExecuteNonQuery > 0)
        Catch ex As Exception
            ' The word is not stored, so it leaves Dict too and may be added again.
            Dict.Remove(w)
            If Direct Then MsgBox("That word is already included in the database!", MsgBoxStyle.Exclamation, MYCAPTION)
            Return False
        End Try

        Dim sAltlist As String = ListAlternates(s)
        ' A word with no ligature consonants has no alternates.
        If sAltlist.Length = 0 Then Return Answer

        Dim saList() As String = sAltlist.Split(","c)

        If saList.Length = 0 Then Return Answer

        For i As Integer = 0 To saList.Length - 1
            wAlt = New LaoString()
            ' Alternates are stored as user words, so they are flagged Custom like the word.
            LE = New LaoWordEntry("", "", True)
            wAlt.Word = saList(i)
            LE.Split = LaoStrings.BreakAtSyllables(saList(i))
            ' Alternates share the main word's key, so they sort in the same place.
            LE.Key = sKey
            If Initialization.Options.SortMethod = SortMethods.IVFT Then LE.Key = sIVFT
            Try 'Merge the alternate
                ' An alternate already in Dict is left as it is.
                Dict.Add(wAlt, LE)
            Catch ex As Exception
            End Try
            sLaoWords = "INSERT INTO LaoWords " & _
              "([word],[splitword],[sortkey],[sortkey2],[custom],[oldsp],[alt],[tword]) VALUES " & _
              "(?,?,?,?,True,False,True,?)"
            dbCommand.CommandText = sLaoWords
            cParameter.Value = LaoStrings.BinaryLaoWord(wAlt.Word, 32)
            ' Clearing and re-adding in the original order keeps the parameters lined up with the
            ' ? marks. The same word parameter object is reused with its new value.
            dbCommand.Parameters.Clear()
            dbCommand.Parameters.Add(cParameter)
            dbCommand.Parameters.AddWithValue("splitword", LE.Split)
            dbCommand.Parameters.AddWithValue("sortkey", sKey)
            dbCommand.Parameters.AddWithValue("sortkey2", sIVFT)
            dbCommand.Parameters.AddWithValue("tword", wAlt.Word)
            Try 'Make a Dictionary entry
                dbCommand.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        Next

        Return Answer

    End Function

    '########################################################################################################################################

    Private Shared Function ListAlternates(ByVal s As String) As String
        'This looks for ligature consonants (ho + lo, hmo, hno)
        'and lists the equivalent spellings with separate letters
        Dim s1 As String = s.Replace(ChrW(&HEAB) & ChrW(&HEBC), ChrW(&HEAB) & ChrW(&HEA5)) 'ho + subscript lo replaced by ho + lo
        Dim s2 As String = s.Replace(ChrW(&HEDD), ChrW(&HEAB) & ChrW(&HEA1)) 'hmo replaced by ho + mo
        Dim s3 As String = s.Replace(ChrW(&HEDC), ChrW(&HEAB) & ChrW(&HE99)) 'hno replaced by ho + no
        ' Returns a comma-separated list, or "" if there is no ligature. Each Replace expands
        ' every occurrence of one ligature together. The list covers each non-empty combination of
        ' the three expansions once. For example, a word with hmo and hno gives three entries: hmo
        ' expanded, both expanded, and hno expanded.
        ListAlternates = ""

        ' Every combination that includes expanding the ho + lo ligature is produced in this
        ' block.
        If s1 <> s Then
            ListAlternates = s1
            Dim s1_1 As String = s1.Replace(ChrW(&HEDD), ChrW(&HEAB) & ChrW(&HEA1))
            Dim s1_2 As String = s1.Replace(ChrW(&HEDC), ChrW(&HEAB) & ChrW(&HE99))
            If s1_1 <> s1 Then
                Dim s1_11 As String = s1_1.Replace(ChrW(&HEDC), ChrW(&HEAB) & ChrW(&HE99))
                ListAlternates &= "," & s1_1
                If s1_11 <> s1_1 Then ListAlternates &= "," & s1_11
            End If
            If s1_2 <> s1 Then ListAlternates &= "," & s1_2
        End If

        If s2 <> s Then
            If ListAlternates = "" Then
                ListAlternates = s2
            Else
                ListAlternates &= "," & s2
            End If
            Dim s22 As String = s2.Replace(ChrW(&HEDC), ChrW(&HEAB) & ChrW(&HE99))
            If s22 <> s2 Then ListAlternates &= "," & s22
        End If

        ' Expanding hno alone comes last. Its combinations with the other ligatures are already
        ' listed above.
        If s3 <> s Then
            If ListAlternates = "" Then
                ListAlternates = s3
            Else
                ListAlternates &= "," & s3
            End If
        End If

    End Function

    '########################################################################################################################################

    Public Shared Function DeleteWordFromUserList(ByVal s As String, ByVal dbConnection As OleDbConnection) As Boolean

        Dim w As New LaoString(s)
        Dim LE As New LaoWordEntry

        ' Only user words are removed. Built-in words, or words not loaded, return False and the
        ' database is not touched.
        If Dict.TryGetValue(w, LE) AndAlso LE.Custom Then
            Try
                Dict.Remove(w)
            Catch ex As Exception
                MsgBox("Unable to remove Lao word list entry!")
            End Try
        Else
            Return False
        End If

        'Delete from database

        Dim sDelete As String = "DELETE * from LaoWords WHERE ((word=?) AND (custom=True))"
        ' Only the row for this exact word is deleted. Alternate spellings stored with it stay in
        ' LaoWords and in Dict.
        Dim dbCommand As New OleDbCommand(sDelete, dbConnection)
        Dim dbPara As New OleDbParameter("match", LaoStrings.BinaryLaoWord(s, 32))
        dbCommand.Parameters.Add(dbPara)
        Dim n As Integer
        dbCommand.CommandText = sDelete
        n = dbCommand.ExecuteNonQuery 'Inform Access db that record has been deleted
        ' ExecuteNonQuery returns the number of rows deleted.
        Return (n > 0) ' n =1 (or more) if deletion successful

    End Function

    '########################################################################################################################################

    Public Shared Sub CheckForAlternates()
        'Disused code for a one-off run through of dictionary database
        ' still works for one-time filling of sortkey and most common alternate fields

        Dim sSQL As String = "SELECT word,alt,sortkey FROM LaoWords"

        Dim dbConnection As OleDbConnection = Initialization.ConnectCyteNexDatabase(False)

        dbConnection.Open()

        Dim dBAdapter As New OleDbDataAdapter(sSQL, dbConnection)
        Dim DataSetWordList As New DataSet

        dBAdapter.Fill(DataSetWordList)

        Dim nAlternates As Integer = 0
        Dim sSortkey As String
        Dim w, wRe As String

        With DataSetWordList.Tables(0)
            For n As Integer = 0 To .Rows.Count - 1
                w = CStr(.Rows(n).Item(0))
                sSortkey = LaoStrings.LaoSortKey(w, 0UI)
                wRe = LaoStrings.TrimLao(LaoStrings.WordFromKey(sSortkey, 0UI, False))
                ' A word counts when rebuilding it from its sort key does not give back the same
                ' text.
                If wRe <> w Then
                    nAlternates += 1
                    ' The scan stops once more than ten such words are found.
                    If nAlternates > 10 Then Exit For
                End If
            Next
        End With

        DataSetWordList.Dispose()
        dBAdapter.Dispose()
        dbConnection.Close()

    End Sub

    '########################################################################################################################################

    Public Shared Function UserWord(ByVal sLao As String) As Boolean
        'Checks to see if user already has this word
        Dim sL As New LaoString(sLao)
        Dim LE As New LaoWordEntry
        ' True only for user words. Built-in words give False.
        If Dict.TryGetValue(sL, LE) AndAlso LE.Custom Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
