' A dialog for browsing and editing the Lao word list stored in the LaoWords table through one
' OleDb connection, which is opened on Load and closed on FormClosed. ReloadList fills a single
' DataSet table with either every word sharing the typed word's first character or only the
' user-added words, and binds it to the List combo box. Typing, filter changes, add, delete,
' import and export all end by calling ReloadList. FindWord queries the table directly by the
' word's binary form to decide which buttons are enabled. Export writes tab-separated text in the
' column layout that Import reads back.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.IO

Public Class WordList

    ''' <summary>
    ''' Declared but not used in the shown code.
    ''' </summary>
    Dim DictSize As Integer
    Dim dbConnection As OleDbConnection
    Dim dbAdapter As OleDbDataAdapter
    Dim dbDataSet As DataSet
    ''' <summary>
    ''' Key state saved in List_GotFocus and restored in List_LostFocus, so the two handlers must
    ''' run as a pair.
    ''' </summary>
    Dim priorState As Integer
    ''' <summary>
    ''' Word the list was last positioned on. It is kept in the field so that a later Load of the
    ''' same form instance reopens at that spot.
    ''' </summary>
    Dim lastWord As String = "ກະ"
    ''' <summary>
    ''' Copied from rbAll when the form closes and applied on Load, so the All/User choice carries
    ''' over to the next showing.
    ''' </summary>
    Dim showAll As Boolean = False

    Private Sub WordList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The binding is removed first so the combo box no longer refers to the table that is
        ' cleared and disposed below.
        List.DataSource = Nothing
        showAll = rbAll.Checked
        If Not dbAdapter Is Nothing Then dbAdapter.Dispose()
        dbDataSet.Clear()
        dbDataSet.Dispose()
        dbConnection.Close()
        dbConnection.Dispose()
    End Sub

    Private Sub WordList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        List.DataSource = Nothing : List.Sorted = False
        dbDataSet = New DataSet()
        btnImport.Enabled = True : btnExport.Enabled = True
        dbConnection = Initialization.ConnectCyteNexDatabase(False)
        dbConnection.Open()
        rbAll.Checked = showAll
        ' Bit value 4 of the WordList option only sets the starting state of the old-spelling
        ' checkbox.
        If (Initialization.Options.WordList And 4) = 4 Then
            xbOld.Checked = True
        Else : xbOld.Checked = False
        End If
        xbAlternates.Checked = False
        ReloadList(lastWord)
    End Sub

    ''' <summary>
    ''' Returns False when the bound table already covers the requested first character, and True
    ''' after a requery. List_TextUpdate relies on this to restore the caret only when the list was
    ''' rebuilt. loadAlways skips that cache test.
    ''' </summary>
    Private Function ReloadList(ByVal s As String, Optional ByVal loadAlways As Boolean = False) As Boolean
        Dim matchTo, matchSearch As String
        Dim dt As DataTable
        ' In User mode the range bounds are fixed and are not used by the custom-only query.
        ' Otherwise the range runs from the first character of s up to the next code point. For
        ' example, "ກະ" gives matchTo "ກ" and matchSearch the character just after "ກ", so only
        ' words starting with "ກ" match.
        If rbUser.Checked Then
            matchTo = LaoStrings.thorLaoStr(125) : matchSearch = LaoStrings.thorLaoStr(160)
        Else : If s = "" Then matchTo = LaoStrings.thorLaoStr(125) _
            Else matchTo = s.Substring(0, 1)
            matchSearch = ChrW(AscW(matchTo) + 1)
        End If
        lastWord = s
        ' Cache test: if the first row's displayed word begins with matchTo, the table already
        ' holds this range. Typing more letters of the same word therefore does not hit the
        ' database.
        If dbDataSet.Tables.Count > 0 And Not loadAlways _
                        AndAlso dbDataSet.Tables(0).Rows.Count > 0 Then
            dt = dbDataSet.Tables(0)
            Dim firstWord As String = CStr(dt.Rows(0).Item("tword"))
            If matchTo = firstWord.First Then Return False
        End If
        If Not dbAdapter Is Nothing Then dbAdapter.Dispose()
        dbDataSet.Clear()
        List.DataSource = Nothing
        Dim whereClause As String = ""
        ' Each unchecked filter adds a NOT condition, so old spellings and alternates are hidden
        ' unless their boxes are ticked.
        If Not xbOld.Checked Then whereClause = whereClause & " AND (NOT oldsp)"
        If Not xbAlternates.Checked Then whereClause = whereClause & " AND (NOT alt)"
        If rbAll.Checked Then
            ' The word column is compared as a 32-byte binary value, so both bounds are converted
            ' the same way before the >= / < range test.
            Dim matchTo2 As OleDbParameter = New OleDbParameter("listFrom", LaoStrings.BinaryLaoWord(matchTo, 32))
            Dim matchSearch2 As OleDbParameter = New OleDbParameter("listTo", LaoStrings.BinaryLaoWord(matchSearch, 32))
            Dim queryString As String = "SELECT * FROM LaoWords" & vbCrLf & _
                "WHERE (word>=?) AND (word<?)" & whereClause & vbCrLf & _
                "ORDER BY sortkey"
            dbAdapter = New OleDbDataAdapter(queryString, dbConnection)
            dbAdapter.SelectCommand.Parameters.Add(matchTo2)
            dbAdapter.SelectCommand.Parameters.Add(matchSearch2)
        Else : Dim queryString As String = "SELECT * FROM LaoWords" & vbCrLf & _
                "WHERE (custom)" & vbCrLf & _
                "ORDER BY sortkey"
            dbAdapter = New OleDbDataAdapter(queryString, dbConnection)
        End If
        dbAdapter.Fill(dbDataSet)
        List.DisplayMember = "tword"
        List.ValueMember = "sortkey"
        List.DataSource = dbDataSet.Tables(0)
        btnDelete.Enabled = False
        ' Setting Text after rebinding puts the typed word back into the editable box, because
        ' changing DataSource replaces it.
        List.Text = lastWord
        Return True
    End Function

    Private Sub List_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.GotFocus
        priorState = Initialization.GetLaoKeyState
        Initialization.SetLaoKeyState(3, 7)
    End Sub

    Private Sub List_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.LostFocus
        Initialization.SetLaoKeyState(priorState, 7)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes every custom row as one tab-separated line with a header, and can then delete those
    ''' rows from the table.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        BrireLor.LaoOn(False)
        Dim saveDiag As New SaveFileDialog, saveTitle As String = ""
        ' show it, and get the file name to write to
        With saveDiag
            .AddExtension = True : .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1 : .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Title = "Save Lao (user-added) word list as..."
            .OverwritePrompt = True : .RestoreDirectory = True
            If .ShowDialog() = DialogResult.OK Then saveTitle = .FileName
        End With
        If saveTitle = "" Then Exit Sub
        Dim queryString, s As String, included As Boolean
        included = False
        Dim wordFile As New StreamWriter(saveTitle)
        queryString = "SELECT word,splitword,sortkey,sortkey2,oldsp,alt" & _
                 " FROM LaoWords" & " WHERE (custom=True)" & " ORDER BY sortkey"
        Dim queryCommand As OleDbCommand = New OleDbCommand(queryString, dbConnection)
        Dim oleReader As OleDbDataReader
        oleReader = queryCommand.ExecuteReader()
        ' VB upper bound 32 gives a 33-byte buffer, and at most 32 bytes are read into it.
        Dim wordBuffer(32) As Byte
        s = "Lao word" & vbTab & "Lao syllables" & vbTab _
            & "KeyIFVT" & vbTab & "KeyIVFT" & vbTab & "Old" & vbTab & "Alt"
        wordFile.WriteLine(s)
        Dim Word As String
        While oleReader.Read()
            s = ""
            ' Column 0 is binary and is decoded to a string; columns 1 to 3 are read as text. A
            ' read failure leaves that field empty, but its tab is still written so the columns
            ' stay aligned.
            For i As Integer = 0 To 3
                Try
                    If i = 0 Then
                        oleReader.GetBytes(i, 0, wordBuffer, 0, 32)
                        Word = LaoStrings.ByteArrayToStr(wordBuffer)
                    Else : Word = oleReader.GetString(i)
                    End If
                    s = s & Word
                Catch ex As Exception
                End Try
                s = s & vbTab
            Next
            ' Old and alternate flags are written as "*" or left empty, the same marker that
            ' Import tests for.
            If Not IsDBNull(oleReader.GetBoolean(4)) Then If oleReader.GetBoolean(4) Then s = s & "*"
            s = s & vbTab
            If Not IsDBNull(oleReader.GetBoolean(5)) Then If oleReader.GetBoolean(5) Then s = s & "*"
            wordFile.WriteLine(s)
        End While
        wordFile.Close()
        oleReader.Close()
        If MsgBox("User-added entries have been saved as " & saveTitle & "." & vbCrLf & _
                  "Do you want to remove them from the Lao word list?" _
                  , vbQuestion + vbYesNo, MYCAPTION) = vbNo Then Exit Sub
        ' Deletion happens only after the file has been written and closed and the user has
        ' confirmed.
        queryString = "DELETE * FROM LaoWords WHERE (custom=True)"
        queryCommand.CommandText = queryString
        Dim numRecords As Integer = queryCommand.ExecuteNonQuery()
        MsgBox(numRecords & " entries removed from the Lao word list", vbInformation, MYCAPTION)
        ReloadList(lastWord)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        BrireLor.LaoOn(False)
        Dim openDiag As New OpenFileDialog, openTitle As String = ""
        ' show it, and get the file name to read from
        With openDiag
            .AddExtension = True : .CheckFileExists = True : .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1 : .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Title = "Select Lao word list text file to import..."
            .RestoreDirectory = True
            If .ShowDialog() = DialogResult.OK Then openTitle = .FileName
        End With
        If openTitle = "" Then Exit Sub
        ' Column order is word, syllables, two sort keys, old flag and alternate flag. Only the
        ' word is required.
        Dim wordFile As New StreamReader(openTitle)
        Dim imported As Integer = 0, endMessage As String, failed As Integer = 0
        Dim s, newWord, newKey, newKey2, newKey3 As String, fields As Array
        Dim insertString As String, insertCommand As OleDbCommand, matchField As OleDbParameter
        Dim includeOld As Boolean, includeAlternates As Boolean
        Dim queryCommand As New OleDbCommand() : queryCommand.Connection = dbConnection
        While Not wordFile.EndOfStream
            s = wordFile.ReadLine
            fields = s.Split(vbTab)
            ' Zero-width spaces (U+200B) are removed, so a word split with them for display is
            ' stored as one word.
            newWord = Trim(fields(0)).Replace(ChrW(&H200B), "")
            If newWord = "" Then Continue While
            ' Lines whose first character is outside the Unicode Lao block U+0E80 to U+0EFF are
            ' skipped. This drops the export header "Lao word" as well as blank or foreign lines.
            If AscW(newWord) < &HE80 Or AscW(newWord) > &HEFF Then Continue While
            includeOld = False : includeAlternates = False
            newKey = "" : newKey2 = "" : newKey3 = ""
            If fields.Length > 1 Then newKey = Trim(fields(1))
            If fields.Length > 2 Then newKey2 = Trim(fields(2))
            If fields.Length > 3 Then newKey3 = Trim(fields(3))
            If fields.Length > 4 Then includeOld = Trim(fields(4)) = "*"
            If fields.Length > 5 Then includeAlternates = Trim(fields(5)) = "*"
            ' Missing or empty keys are derived from the word. The third key is built from the
            ' second, so newKey2 must be filled first.
            If newKey = "" Then newKey = LaoStrings.BreakAtSyllables(newWord)
            If newKey2 = "" Then newKey2 = LaoStrings.LaoKey(newWord, 1UI)
            If newKey3 = "" Then newKey3 = LaoStrings.SortIVFT(newKey2)
            insertString = "INSERT INTO LaoWords ([word],[splitword],[sortkey],[sortkey2]" & _
                ",[custom],[oldsp],[alt],[tword])" & _
                " VALUES (?,?,?,?,True,?,?,?)"
            insertCommand = New OleDbCommand(insertString, dbConnection)
            matchField = New OleDbParameter("match", LaoStrings.BinaryLaoWord(newWord, 32))
            insertCommand.Parameters.Add(matchField)
            insertCommand.Parameters.AddWithValue("splitword", newKey)
            insertCommand.Parameters.AddWithValue("sortkey", newKey2)
            insertCommand.Parameters.AddWithValue("sortkey2", newKey3)
            insertCommand.Parameters.AddWithValue("oldsp", includeOld)
            insertCommand.Parameters.AddWithValue("alt", includeAlternates)
            insertCommand.Parameters.AddWithValue("tword", newWord)
            ' Any row the database rejects is counted as skipped instead of stopping the whole
            ' import.
            Try
                If insertCommand.ExecuteNonQuery() > 0 Then imported += 1
            Catch ex As Exception
                failed += 1
            End Try
        End While
        wordFile.Close()
        endMessage = imported.ToString & " entries added to the Lao word list"
        If failed > 0 Then endMessage &= " (" & failed & " entries skipped)"
        MsgBox(endMessage, vbInformation, MYCAPTION)
        ReloadList(lastWord)
    End Sub

    Private Sub ListIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List.SelectionChangeCommitted
        Dim itsCustom As Boolean = False
        ' Delete is offered only for user-added words. Add is turned off when the word already
        ' exists.
        If FindWord(List.Text, itsCustom) Then
            btnProperties.Enabled = True
            btnDelete.Enabled = itsCustom
            btnAdd.Enabled = False
        Else
            btnProperties.Enabled = False
            btnDelete.Enabled = False
        End If
    End Sub

    Private Sub List_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.TextUpdate
        Dim s As String = List.Text, pos As Integer
        If List.Text.Length > 0 Then
            pos = List.SelectionStart
            ' The caret position is saved before the rebind and restored only if the list was
            ' actually rebuilt.
            If ReloadList(s) Then List.SelectionStart = pos
        End If
        If FindWord(s) Then btnAdd.Enabled = False _
        Else btnAdd.Enabled = EnableInsertion(s)
    End Sub

    ''' <summary>
    ''' Any entry of 3 or more characters qualifies and fewer than 2 never does. A 2-character entry
    ''' must match one of two patterns in the Lao block: a character from U+0EC0 to U+0EC4 followed
    ''' by a consonant-range character, or a consonant-range character followed by U+0EB0, U+0EB3 or
    ''' U+0ECD.
    ''' </summary>
    Private Function EnableInsertion(ByVal s As String) As Boolean
        If List.Text.Length > 2 Then Return True
        If List.Text.Length < 2 Then Return False
        Dim rx As Regex = New Regex("([\u0EC0-\u0EC4][\u0E81-\u0EAE\u0EDC\u0EDD])|([\u0E81-\u0EAE\u0EDC\u0EDD][\u0EB0\u0EB3\u0ECD])")
        Return rx.IsMatch(s)
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim ambiguous As Boolean, rx As Regex
        Dim word As String = List.Text, romanized As String
        romanized = Romanization.RomanizeSyllables(word)
        ' A "?" in the romanization marks a syllable that could not be resolved. A syllable
        ' romanized as "oh" also counts as irregular unless the word contains U+0ECD.
        ambiguous = InStr(romanized, "?") > 0
        If Not ambiguous Then
            rx = New Regex("(oh )|(oh$)")
            If rx.IsMatch(romanized) Then
                rx = New Regex("\u0ECD")
                If Not rx.IsMatch(word) Then ambiguous = True
            End If
        End If
        If ambiguous Then If MsgBox("The word you have entered does not follow Lao spelling rules." & vbCrLf & _
                    "Are you sure you want to add it?", vbQuestion + vbYesNo + vbDefaultButton2, MYCAPTION) _
                    = vbNo Then Exit Sub
        LaoDictionary.AddWordToUserList(word, dbConnection, True)
        ' A forced reload is needed because the new word may share its first character with the
        ' cached table, and the cache test would otherwise skip the requery.
        ReloadList(word, True)
        List.FindStringExact(word)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim customWord As Boolean, found As Boolean
        found = FindWord(List.Text, customWord)
        ' FindWord is checked again so that only an existing user-added word is passed to the
        ' delete call.
        If found And customWord Then LaoDictionary.DeleteWordFromUserList(List.Text, dbConnection) : ReloadList(List.Text, True)
    End Sub

    Private Sub FilterChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles xbAlternates.CheckedChanged, xbOld.CheckedChanged, rbUser.CheckedChanged, rbAll.CheckedChanged
        ' Any exception from the reload is swallowed, which leaves the previous list in place.
        Try : ReloadList(lastWord, True) : Catch : End Try
    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        Dim CB_INDEX, colIndex As Integer, propertiesForm As WordProperties = Nothing
        CB_INDEX = List.SelectedIndex
        ' SelectedIndex is used as the row index, which holds because the combo box is bound
        ' directly to this table in sortkey order.
        If CB_INDEX >= 0 Then : propertiesForm = New WordProperties(dbDataSet.Tables(0).Rows(CB_INDEX))
            If propertiesForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Column 0 is not copied back. Only columns 1 onward are taken from the properties
                ' form, and the changes go into the in-memory row.
                For colIndex = 1 To dbDataSet.Tables(0).Columns.Count - 1
                    dbDataSet.Tables(0).Rows(CB_INDEX).Item(colIndex) = _
                        propertiesForm.ChangedProperties(colIndex)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up one row by the word's 32-byte binary form. ExecuteScalar returns Nothing when no
    ''' row matches, and that means not found. If the value cannot be converted to Boolean, Custom
    ''' keeps the value the caller passed in.
    ''' </summary>
    Private Function FindWord(ByVal word As String, Optional ByRef Custom As Boolean = False) As Boolean
        Dim queryString As String = "SELECT Custom FROM LaoWords WHERE word=?"
        Dim queryCommand As OleDbCommand = New OleDbCommand(queryString, dbConnection)
        Dim whereArgument As OleDbParameter = New OleDbParameter("wordToFind", OleDbType.Binary)
        whereArgument.Value = LaoStrings.BinaryLaoWord(word, 32)
        queryCommand.Parameters.Add(whereArgument)
        Dim found As Boolean = False, itsBoolean As Object
        itsBoolean = queryCommand.ExecuteScalar
        If itsBoolean Is Nothing Then
            found = False
        Else
            found = True
            Try : Custom = CBool(itsBoolean) : Catch : End Try
        End If
        Return found
    End Function

    Private Sub WordList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Library.ForceInFront(Me.Handle)
    End Sub

End Class
