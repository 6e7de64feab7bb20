' Loads Thai-to-Lao lookup data from an OLE DB database into shared state, and converts Lao
' syllables to and from dotted sort keys. ThaiDictionary.Initialize fills the character tables
' Lao0/Lao1 and the Patterns array, while ReloadThaiLao rebuilds Dict from the word list, merging
' all rows that share a Thai key into one comma-joined Lao value. A Syllable is built from a Lao
' string by matching the regexes in Initialization.SortPatterns, and stores numeric ordinals for
' the initial, vowel, final, tone and extra characters. SortKey writes those ordinals as a
' fixed-width key whose field order depends on the sort method, and the shared SyllableFromKey
' reads such fields back into Lao text using the same consonant and vowel tables.
Option Explicit On

Imports System.Data
Imports System.Data.OleDb

Public Class ThaiDictionary

    ''' <summary>
    ''' Keys are ordered and compared by Thai-culture collation without ignoring case, so iterating
    ''' Dict yields Thai words in Thai sort order.
    ''' </summary>
    Public Shared Dict As SortedDictionary(Of String, String) _
        = New SortedDictionary(Of String, String)(StringComparer.Create(Globalization.CultureInfo.CreateSpecificCulture("th-TH"), False))
    ''' <summary>
    ''' Number of distinct Thai keys ReloadThaiLao added; a group whose key is already present is
    ''' counted and then taken back.
    ''' </summary>
    Public Shared Count As Long
    Public Shared PatternCount As Long
    ''' <summary>
    ''' Each table has 129 slots (0 to 128), filled by position in Code order from tlCharacters.
    ''' </summary>
    Public Shared Lao0(128) As String
    Public Shared Lao1(128) As String
    ''' <summary>
    ''' Holds 81 slots, of which only the first PatternCount are filled.
    ''' </summary>
    Public Shared Patterns(80) As ThaiLaoPattern

    ''' <summary>
    ''' Opens its own connection and closes and disposes it in Finally, even when a query throws.
    ''' </summary>
    Public Shared Sub Initialize()
        Dim dbConnection As OleDbConnection = Initialization.ConnectCyteNexDatabase(True)
        dbConnection.Open()

        Try
            Dim sqlCommand As String = "SELECT Lao, Lao1 FROM tlCharacters ORDER BY Code"
            Dim dbCommand As New OleDbCommand(sqlCommand, dbConnection)
            Dim dbr As OleDbDataReader = dbCommand.ExecuteReader()
            Dim i As Integer = 0
            While dbr.Read()
                Lao0(i) = dbr.GetString(0)
                Lao1(i) = dbr.GetString(1)
                i += 1
            End While
            dbr.Close()

            sqlCommand = "SELECT Thai, Lao FROM tlPatterns ORDER BY ID"
            dbCommand.CommandText = sqlCommand
            dbr = dbCommand.ExecuteReader
            Dim Thai As String
            Dim Lao As String
            PatternCount = 0
            While dbr.Read()
                ' Rows with a null Thai value are skipped without using a slot, so PatternCount
                ' counts stored patterns only; a null Lao value becomes an empty string.
                If Not dbr.IsDBNull(0) Then
                    Thai = dbr.GetString(0)
                    If dbr.IsDBNull(1) Then Lao = "" Else Lao = dbr.GetString(1)
                    Patterns(CInt(PatternCount)) = New ThaiLaoPattern(Thai, Lao)
                    PatternCount += 1
                End If
            End While
            dbr.Close()

            ' Only the counter is reset here; Dict is left as it is until ReloadThaiLao fills it.
            Count = 0
        Finally
            dbConnection.Close()
            dbConnection.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' load the dictionary with data from the database
    ''' </summary>
    ''' <param name="dbConnection">optional database connection</param>
    ''' <returns>success</returns>
    Friend Shared Function ReloadThaiLao(Optional ByVal dbConnection As OleDbConnection = Nothing) As Boolean
        Dim Thai As String = ""
        Dim Lao As String = ""
        Dim Dflt As Boolean
        Dim dbCommand As New OleDbCommand
        Dim Update As Boolean = False

        ' if no connection specified, create a new one now
        If dbConnection Is Nothing Then
            ' A connection created here is disposed before returning, while a caller's connection
            ' is opened if it is closed and is then left open.
            dbCommand.Connection = Initialization.ConnectCyteNexDatabase(True)
        Else
            dbCommand.Connection = dbConnection
        End If

        ' if the table is not open, open it now
        If dbCommand.Connection.State = ConnectionState.Closed Then
            dbCommand.Connection.Open()
        End If

        ' Create SQL command to initialize dict entries
        Dict.Clear()
        ThaiDictionary.Count = 0
        ' Sorting by Thai puts all rows for one word next to each other, which the grouping loop
        ' depends on; within a group, Lao values are joined in dflt order and then Lao order.
        Dim sqlCommand As String = "SELECT Thai,Lao,dflt FROM tlWordList ORDER BY Thai,dflt,Lao"
        dbCommand.CommandText = sqlCommand
        Dim dbReader As OleDbDataReader = dbCommand.ExecuteReader

        ' Load word list into the dictionary
        Dim NextThai As String = ""
        Dim NextLao As String = ""
        ' The first row seeds the current group; if it can't be read as string, string and
        ' boolean, the reload returns False with Dict already cleared.
        If dbReader.Read Then
            Try
                Thai = dbReader.GetString(0)
                Lao = dbReader.GetString(1)
                Dflt = dbReader.GetBoolean(2)
                ThaiDictionary.Count = 0
                ' Update marks a group that has no default row. It starts as Not Dflt of the first
                ' row and is cleared by any later default row, and a group that ends with Update
                ' True gets "*" appended.
                Update = Not Dflt
            Catch ' obviously data is invalid
                dbReader.Close()
                If dbConnection Is Nothing Then dbCommand.Connection.Dispose()
                dbCommand.Dispose()
                Return False
            End Try

            ' Read table row by row and load into the dictionary
            While dbReader.Read
                ' Each later row either extends the current group or closes it and starts the next
                ' one; a row that throws, for example on a null column, is dropped by the empty
                ' Catch, and a row with an empty Thai or Lao value is ignored.
                Try
                    NextThai = dbReader.GetString(0)
                    NextLao = dbReader.GetString(1)
                    Dflt = dbReader.GetBoolean(2)
                    If NextThai.Length > 0 And NextLao.Length > 0 Then
                        If NextThai = Thai Then
                            ' Example: rows A/x/False, A/y/True, B/z/False store A as "x,y",
                            ' because the default row cleared Update, and, after the final flush,
                            ' B as "z*".
                            Lao = Lao & "," & NextLao
                            If Dflt Then Update = False
                        Else ' Add to the dictionary
                            ThaiDictionary.Count += 1
                            If Update Then Lao &= "*"
                            ' A key the comparer takes as one already stored keeps the first group.
                            If Dict.ContainsKey(Thai) Then ThaiDictionary.Count -= 1 Else Dict.Add(Thai, Lao)
                            Thai = NextThai
                            Lao = NextLao
                            Update = Not Dflt
                        End If
                    End If
                Catch
                End Try
            End While
        End If
        dbReader.Close()

        ' The last group is never closed inside the loop, so it is flushed here under the same
        ' star and duplicate rules; on an empty table Thai and Lao stay empty and nothing is
        ' added.
        If Thai.Length > 0 And Lao.Length > 0 Then
            ThaiDictionary.Count += 1
            If Update Then Lao &= "*"
            If Dict.ContainsKey(Thai) Then ThaiDictionary.Count -= 1 Else Dict.Add(Thai, Lao)
        End If

        If dbConnection Is Nothing Then dbCommand.Connection.Dispose()
        dbCommand.Dispose()
        Return True
    End Function

End Class


Public Class Syllable
    ''' <summary>
    ''' Initial packs two codes as 64*u + v, where u is the leading consonant or cluster code and v
    ''' is the Consonants1 position of the next consonant, or 0.
    ''' </summary>
    Public Initial As UInt32
    Public Vowel As UInt32
    Public Final As UInt32
    Public Tone As UInt32
    Public Extra As UInt32
    ''' <summary>
    ''' Its 24 letters give, by 1-based position, the ordinals for simple initials, second
    ''' consonants and finals.
    ''' </summary>
    Public Const Consonants1 As String = "ກຂຄງຈສຊຍດຕຖທນບປຜຝພຟມຢຣລວ"
    ''' <summary>
    ''' Extends Consonants1 with six more characters, 30 in all, for the Extra ordinal.
    ''' </summary>
    Private Const ExtraConsonants As String = "ກຂຄງຈສຊຍດຕຖທນບປຜຝພຟມຢຣລວຫອຮໆຯ໌"
    ''' <summary>
    ''' In each pattern ກ stands for the initial, ່ for the tone mark and ດ for the final;
    ''' SyllableFromKey reads Vowel as a 1-based index into these 40 patterns.
    ''' </summary>
    Private Shared VowelPatterns() As String = New String() _
        {"ກ່ະ", "ກັ່ດ", "ກ່າດ", "ກິ່ດ", "ກີ່ດ", "ກຶ່ດ", "ກື່ດ", "ກຸ່ດ", _
         "ກູ່ດ", "ເກ່ະ", "ເກັ່ດ", "ເກ່ດ", "ແກ່ະ", "ແກັ່ດ", "ແກ່ດ", "ໂກ່ະ", _
         "ກົ່ດ", "ໂກ່ດ", "ເກ່າະ", "ກັ່ອດ", "ກໍ່", "ກ່ອດ", "ເກິ່ດ", "ເກີ່ດ", _
         "ເກັ່ຍ", "ເກັ່ຽະ", "ກັ່ຽດ", "ເກ່ຍ", "ເກັ່ຽ", "ກ່ຽດ", "ເກຶ່ອດ", "ເກື່ອດ", _
         "ກົ່ວະ", "ກັ່ວ", "ກົ່ວ", "ກ່ວດ", "ໄກ່", "ໃກ່", "ເກົ່າ", "ກ່ຳ"}

    Public Sub New(Optional s As String = "")
        Dim m As System.Text.RegularExpressions.Match = Nothing
        Dim i As Integer
        Dim n As UInt32 = CUInt(Len(s))

        Initial = 0 : Tone = 0 : Final = 0 : Extra = 0 : Vowel = 0
        If s = "" Then Return
        ' Initial 35 means u = 0 and v = 35, so this string's key starts "x00.35".
        If s = "ຯລຯ" Then
            Initial = 35 : Extra = 3
            Return
        End If
        ' A single character sets only Initial; for example "ກ" gives 64*1 + 0 = 64.
        If s.Length = 1 Then
            Initial = InitialOrdinal(s)
            Return
        End If

        i = 1
        ' Vowel is the 1-based index of the first pattern whose match is as long as the whole
        ' syllable. If none matches in full, Vowel stays 0, and the empty match's groups make the
        ' other fields 0.
        For Each myRegex In Initialization.SortPatterns
            m = myRegex.Match(s)
            If (m.Success And (m.Value.Length = n)) Then
                Vowel = CUInt(i)
                Exit For
            End If
            i += 1
        Next
        If Vowel = 0 Then m = System.Text.RegularExpressions.Match.Empty

        Initial = InitialOrdinal(m.Groups.Item("Initial").Value)
        Tone = ToneOrdinal(m.Groups.Item("Tone").Value)
        Final = FinalOrdinal(m.Groups.Item("Final").Value)
        Extra = ExtraOrdinal(m.Groups.Item("Extra").Value)
    End Sub

    ''' <summary>
    ''' Splits Initial back into u (Initial \ 64) and v (Initial Mod 64) and pads every field to two
    ''' digits, except the one-digit tone, so string order follows numeric order. Example: Initial
    ''' 88, Vowel 3, Final 13, Tone 1 and Extra 0 give x01.24.03.13.1.00 under IVFT.
    ''' </summary>
    Public Function SortKey(sortAs As Object) As String
        Dim i As UInt32 = CUInt(Initial \ 64)
        Dim j As UInt32 = CUInt(Initial Mod 64)

        If sortAs = Declarations.SortMethod.IVFT Then
            Return "x" & i.ToString("00") & "." & j.ToString("00") & "." & Vowel.ToString("00") & "." & _
                    Final.ToString("00") & "." & Tone.ToString("0") & "." & Extra.ToString("00")
        End If

        ' Other methods put Final before Vowel, so the same example gives x01.24.13.03.1.00.
        Return "x" & i.ToString("00") & "." & j.ToString("00") & "." & Final.ToString("00") & "." & _
                Vowel.ToString("00") & "." & Tone.ToString("0") & "." & Extra.ToString("00")
    End Function

    ''' <summary>
    ''' Method 0 means Initialization.Options.SortMethod is used; Method 1 reads token 2 as Final
    ''' and token 3 as Vowel, and any other method reads them the other way round. An empty key, or
    ''' one with more than six fields, returns Nothing.
    ''' </summary>
    Public Shared Function SyllableFromKey(key As String, Optional Method As UInt32 = 0, _
                                             Optional MarkFinal As Boolean = False) As String
        Dim tokens() As String
        Dim Cons1 As UInt32
        Dim Extra As UInt32
        Dim Cons2 As UInt32
        Dim Final As UInt32
        Dim InitialX As String
        Dim Tone As UInt32
        Dim Vowel As UInt32
        Dim zExtra As String
        Dim zFinal As String
        Dim SyllableX As String
        Dim zTone As String
        Dim VowelX As String

        If key = "" Then Return Nothing
        If Method = 0 Then Method = CUInt(Initialization.Options.SortMethod)

        tokens = key.Split("."c)
        If tokens.Length > 6 Then Return Nothing
        Extra = CUInt(Convert.ToInt32(tokens(5)))
        Tone = CUInt(Convert.ToInt32(tokens(4)))
        If Method = 1 Then
            Vowel = CUInt(Convert.ToInt32(tokens(3)))
            Final = CUInt(Convert.ToInt32(tokens(2)))
        Else
            Final = CUInt(Convert.ToInt32(tokens(3)))
            Vowel = CUInt(Convert.ToInt32(tokens(2)))
        End If
        Cons2 = CUInt(Convert.ToInt32(tokens(1)))
        Cons1 = CUInt(Convert.ToInt32(tokens(0)))

        ' Codes mirror InitialOrdinal: 1 to 24 index Consonants1, 25 to 33 are the clusters and
        ' letters it assigns, and 0 or 34 and above give "?". Codes 27 and 30 can come from two
        ' spellings each, but they are rendered in one fixed form here.
        Select Case Cons1
            Case 0 : InitialX = "?"
            Case 25 : InitialX = "ຫ"
            Case 26 : InitialX = "ຫງ"
            Case 27 : InitialX = "ຫຍ"
            Case 28 : InitialX = "ໜ"
            Case 29 : InitialX = "ໝ"
            Case 30 : InitialX = "ຫຼ"
            Case 31 : InitialX = "ຫວ"
            Case 32 : InitialX = "ອ"
            Case 33 : InitialX = "ຮ"
            Case Is < 25 : InitialX = Consonants1.Substring(CInt(Cons1) - 1, 1)
            Case Else : InitialX = "?"
        End Select
        If Cons2 > 0 Then
            If Cons2 <= 24 Then
                InitialX &= Consonants1.Substring(CInt(Cons2) - 1, 1)
            Else
                InitialX &= "?"
            End If
        End If

        If Final > 0 Then
            If Final <= Consonants1.Length Then
                zFinal = Consonants1.Substring(CInt(Final) - 1, 1)
            Else
                zFinal = "?"
            End If
        Else
            zFinal = ""
        End If
        ' 3783 equals &HEC7, the base that ToneOrdinal subtracts, so tones 1 to 4 map back to the
        ' characters they came from; 5 gives "?", and 0 or 6 give no mark.
        zTone = If((Tone > 0 And Tone < 6), If(Tone < 5, ChrW(CInt(3783 + Tone)), "?"), "")

        If Extra > 0 Then
            If Extra <= ExtraConsonants.Length Then
                zExtra = ExtraConsonants.Substring(CInt(Extra) - 1, 1)
            Else
                zExtra = "?"
            End If
        Else
            zExtra = ""
        End If

        ' Vowel 0, or a value past the 40 patterns, falls back to "ກ່ດ", which has an initial,
        ' tone and final but no vowel sign.
        If ((Vowel > 0) And (Vowel <= VowelPatterns.Length)) Then
            VowelX = VowelPatterns(CInt(Vowel) - 1)
        Else
            VowelX = "ກ່ດ"
        End If

        ' assemble syllable
        SyllableX = VowelX.Replace("ກ", "*")
        SyllableX = SyllableX.Replace("່", zTone)

        ' if MarkFinal is True then:
        '     if no tone mark is written and Final is a sonorant,
        '     prefix the dot (U+00B7) to the Final for these vowel patterns.
        If MarkFinal And (zTone = "") And ("ງຍນມຣ​ລວ".Contains(zFinal)) And _
                        (zFinal <> "") Then
            ' The zFinal <> "" check above matters because Contains returns True for an empty
            ' string. Example: ເກ່ດ with no tone and final ນ becomes ເ*·ນ before the initial is
            ' inserted.
            Select Case VowelX
                Case "ເກ່ດ", "ແກ່ດ", "ໂກ່ດ"
                    SyllableX = SyllableX.Replace("ດ", "·ດ")
            End Select
        End If

        ' Patterns without ດ, such as ກ່ະ, have no place for the final, so a nonzero Final doesn't
        ' appear.
        SyllableX = SyllableX.Replace("ດ", zFinal)
        SyllableX = SyllableX.Replace("*", InitialX)
        SyllableX = SyllableX & zExtra

        Return SyllableX
    End Function

    ''' <summary>
    ''' Returns 64*u + v; for example ກວ gives u = 1 and v = 24, so 88, and a lone ອ gives 64*32 =
    ''' 2048.
    ''' </summary>
    Private Function InitialOrdinal(s As String) As UInt32
        If s.Length = 0 Then Return 0
        Dim u As UInt32
        Dim v As UInt32 = 0

        ' After &HEAB, u comes from the second character (25 when it stands alone, 34 for an
        ' unlisted one) and v from the third; two codes each lead to 27 and to 30, so those
        ' spellings share an ordinal.
        If AscW(s) = &HEAB Then                                                     ' if it's Ru
            If s.Length > 1 Then
                Select Case AscW(Mid(s, 2))
                    Case &HE87 : u = 26 ' RuNgo
                    Case &HE8D : u = 27 ' RuNyo
                    Case &HE99 : u = 28 ' RuNo
                    Case &HEA1 : u = 29 ' RuMo
                    Case &HEA5 : u = 30 ' RuLo
                    Case &HEA7 : u = 31 ' RuWo
                    Case &HEBC : u = 30 ' RuLo
                    Case &HEBD : u = 27 ' RuYo
                    Case Else : u = 34
                End Select
            Else
                u = 25
            End If
            If s.Length > 2 Then v = CUInt(InStr(Consonants1, Mid(s, 3, 1), CompareMethod.Binary))
        Else                                                                        ' this is most cases - begins with simple character
            u = CUInt(InStr(Consonants1, Mid(s, 1, 1), CompareMethod.Binary))
            ' Leading letters outside Consonants1 get the codes 28 to 33 that SyllableFromKey
            ' renders, or 34 for anything else; v is 0 when the second character isn't in
            ' Consonants1.
            If u = 0 Then
                Select Case AscW(s)
                    Case &HEDC : u = 28 ' ໜ
                    Case &HEDD : u = 29 ' ໝ
                    Case &HEAD : u = 32 ' ອ
                    Case &HEAE : u = 33 ' ຮ
                    Case Else : u = 34
                End Select
            End If
            If s.Length > 1 Then v = CUInt(InStr(Consonants1, Mid(s, 2, 1), CompareMethod.Binary))
        End If

        Return (64 * u + v)
    End Function

    ''' <summary>
    ''' Only the first character counts; anything outside Consonants1 gives 31, which
    ''' SyllableFromKey renders as "?".
    ''' </summary>
    Private Function FinalOrdinal(s As String) As UInt32
        If s.Length = 0 Then Return 0
        Dim i As UInt32 = CUInt(InStr(Consonants1, Left(s, 1), CompareMethod.Binary))
        If i > 0 Then Return i
        Return 31
    End Function

    ''' <summary>
    ''' The ordinal is the offset of the first character from &amp;HEC7; an empty string gives 0,
    ''' and any offset of 6 or more is returned as 6.
    ''' </summary>
    Private Function ToneOrdinal(s As String) As UInt32
        Dim i As UInt32 = 0
        If s.Length > 0 Then i = AscW(s) - &HEC7
        If (i >= 0) And (i < 6) Then Return i
        Return 6
    End Function

    ''' <summary>
    ''' Gives the 1-based position in ExtraConsonants (1 to 30), or 31 for any other character,
    ''' which SyllableFromKey renders as "?".
    ''' </summary>
    Private Function ExtraOrdinal(s As String) As UInt32
        If s.Length = 0 Then Return 0
        Dim i As UInt32 = CUInt(InStr(ExtraConsonants, Left(s, 1), CompareMethod.Binary))
        If i > 0 Then Return i
        Return 31
    End Function
End Class
