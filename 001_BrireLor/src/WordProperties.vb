' A dialog that edits one Lao word's stored properties (split form, sort-as form, old-spelling and
' alternate flags) taken from a DataRow, and writes edits back to the LaoWords table. The
' constructor fills the controls from the row and switches the Lao keyboard state, remembering the
' previous state so FormClosing can restore it. Edits to the split, sort-as or alternate controls
' enable Save, and sort-as edits also refresh the romanised preview. Save checks the sort key
' built from the sort-as text, then updates both the row and the database and returns OK. The
' reset buttons reload values from ExceptionWords or from computed syllable breaks.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Public Class WordProperties
    ''' <summary>
    ''' Captured before the constructor changes the keyboard state, and restored in FormClosing.
    ''' </summary>
    Private priorState As Integer
    ''' <summary>
    ''' Holds the same DataRow object the caller passed in, so the writes made by Save are visible
    ''' to the caller.
    ''' </summary>
    Public ChangedProperties As DataRow

    Public Sub New(ByVal Properties As DataRow)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        priorState = GetLaoKeyState()
        SetLaoKeyState(LaoKeyboard.LaoRoman, KeyRepeatState.CharacterDefault)
        lbWord.Text = Properties.Item("tword").ToString
        ' Syllables are stored separated by zero-width spaces (U+200B) and shown with hyphens for
        ' editing; Save reverses this.
        tbSplit.Text = Replace(Properties.Item("splitword").ToString, ChrW(&H200B), "-")
        Try
            ' If the stored sort key cannot be decoded, the split text is shown instead.
            tbSort.Text = WordFromKey(Properties.Item("sortkey").ToString, 1, True)
        Catch
            tbSort.Text = tbSplit.Text
        End Try
        xbOld.Checked = Convert.ToBoolean(Properties.Item("oldsp"))
        xbUser.Checked = Convert.ToBoolean(Properties.Item("custom"))
        xbAlternate.Checked = Convert.ToBoolean(Properties.Item("alt"))
        ChangedProperties = Properties
        xbUser.Enabled = False
        xbOld.Enabled = False
        tbSplit.Enabled = True
        tbSort.Enabled = True
        ' Matches ຫ followed by ນ, ມ, ລ or a zero-width space; the alternate flag is offered only
        ' for user-entered words containing such a pair.
        Dim reKha As New Regex("ຫ[ນມ" & ChrW(&H200B) & "ລ]")
        xbAlternate.Enabled = xbUser.Checked And reKha.IsMatch(lbWord.Text)
        Try
            tbRoman.Text = RomanFromKey(Properties.Item("sortkey").ToString, 1)
        Catch
            tbRoman.Text = "Error in sorting key"
        End Try
        ' Stays Cancel unless Save succeeds, so closing by any other route reports Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        ' This must come after the Text and Checked assignments above, because their change
        ' handlers enable Save.
        btnSave.Enabled = False        ' Don't allow a save unless some property has changed.

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim sqlString As String
        Dim Cm As OleDbCommand
        Dim wp As OleDbParameter
        Dim splitWord As String
        Dim zsplitWord As String
        Dim boldsp As String
        Dim balt As String
        Dim sortas As String
        Dim skey As String
        Dim skey2 As String

        splitWord = tbSplit.Text
        boldsp = CStr(xbOld.Checked)
        balt = CStr(xbAlternate.Checked)
        sortas = Trim(tbSort.Text)
        zsplitWord = splitWord.Replace("-", ChrW(&H200B))
        ' Hyphens become soft hyphens (U+00AD) before LaoSortKey builds both the level-1 and
        ' level-2 keys.
        sortas = sortas.Replace("-", ChrW(&HAD))
        skey = LaoSortKey(sortas, 1)
        skey2 = LaoSortKey(sortas, 2)
        ' An invalid key aborts the save, so neither the row nor the database changes and the
        ' dialog stays open.
        If Not ValidSortKey(skey) Then
            Notify("The 'Sort as' entry can only contain valid Lao syllables, separated by hyphens." & vbCrLf _
                         & "To mark a final consonant in a syllable such as ໂຫງ, " & vbCrLf _
                         & "which could be read as either 'hoong' or 'ngoo', " & vbCrLf _
                         & "insert a space after the ຫ.", False, False)
            Exit Sub
        End If
        ChangedProperties.Item("splitword") = zsplitWord
        ChangedProperties.Item("oldsp") = xbOld.Checked
        ChangedProperties.Item("alt") = xbAlternate.Checked
        skey = LaoSortKey(sortas, 1)
        skey2 = LaoSortKey(sortas, 2)
        ChangedProperties.Item("sortkey") = skey
        ' The two flags are embedded as the strings "True"/"False", and the other values go in as
        ' ? placeholders.
        sqlString = "UPDATE LaoWords SET splitword=?, sortkey=?, " _
                    & "sortkey2=?, oldsp=" & boldsp & ", " _
                    & "alt=" & balt & vbCrLf _
                    & "WHERE (word=?)"
        Dim Cn As OleDbConnection = ConnectCyteNexDatabase(False)
        Cn.Open()
        Cm = New OleDbCommand(sqlString, Cn)
        ' OleDb binds placeholders by position, not by name, so these must be added in the order
        ' splitword, sortkey, sortkey2, word.
        Cm.Parameters.AddWithValue("splitword", zsplitWord)
        Cm.Parameters.AddWithValue("sortkey", skey)
        Cm.Parameters.AddWithValue("sortkey2", skey2)
        wp = New OleDbParameter("match", ChangedProperties.Item("word"))
        Cm.Parameters.Add(wp)
        Cm.ExecuteScalar()
        Cn.Close()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub

    ''' <summary>
    ''' Drops the key's first character and splits the rest on "x". A segment starting with "99" or
    ''' "00" is accepted as is; any other segment must contain the form dd.dd.dd.dd.d.dd, e.g.
    ''' "12.34.56.78.9.01".
    ''' </summary>
    Private Function ValidSortKey(ByVal s As String) As Boolean
        Dim i As Integer
        Dim syl As String
        Dim syllableKey As Regex = New Regex("\d\d\.\d\d\.\d\d\.\d\d\.\d\.\d\d")

        If s = "" Then Return False
        Dim syllables() As String = Split(Mid(s, 2), "x")
        If syllables.Length < 1 Then Return False
        For i = 0 To UBound(syllables)
            syl = syllables(i).Substring(0, 2)
            If Not (syl = "99" Or syl = "00") Then
                If Not syllableKey.IsMatch(syllables(i)) Then Return False
            End If
        Next
        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' tbSort changes are handled by SortAsChanged, which also enables Save.
    ''' </summary>
    Private Sub PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSplit.TextChanged, _
                                                                                            xbAlternate.CheckedChanged
        btnSave.Enabled = True
    End Sub

    Private Sub tbSort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbSort.KeyPress
        ' Lao-block characters and "-" pass unchanged, a space is turned into Chr(183), and other
        ' printable keys are discarded; control keys such as Backspace pass through.
        Select Case AscW(e.KeyChar)
            Case 3713 To 3839, 45
                'allow Lao codepoints (3713-3839) and "-" (45)
            Case 32
                e.KeyChar = Chr(183)       'Allow only the Lao midline period at 183 as a spacer
            Case Is > 32
                e.Handled = True
        End Select
    End Sub

    Private Sub SortAsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSort.TextChanged
        ' Each hyphen-separated syllable is turned into a key and then into its romanisation, and
        ' the results are rejoined with hyphens; any failure shows an error in the preview
        ' instead.
        Dim syl As String = tbSort.Text.Replace("-", Chr(173))      'Replace hyphens with fake soft hyphens so we can split the text
        Dim syllables() As String
        Dim i As Integer
        Try
            syllables = Split(syl, Chr(173))        'Split on fake soft hyphens
            For i = 0 To syllables.Count - 1
                syllables(i) = LaoKey(syllables(i), 1)
                syllables(i) = RomanFromKey(syllables(i), 1)
            Next
            tbRoman.Text = Join(syllables, "-")
        Catch ex As Exception
            tbRoman.Text = "Error in entered 'Sort As' text"
        End Try
        btnSave.Enabled = True              'Force property save
    End Sub

    Private Sub WordProperties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                    Handles Me.FormClosing
        SetLaoKeyState(priorState, KeyRepeatState.CharacterDefault)
    End Sub

    Private Sub btnResetSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetSplit.Click
        Dim splitWord As String

        ' An ExceptionWords entry takes precedence; otherwise the computed syllable breaks are
        ' used, shown with hyphens.
        splitWord = FindException(lbWord.Text, "splitword")
        If splitWord = "" Then splitWord = Replace(BreakAtSyllables(lbWord.Text), ChrW(&H200B), "-")
        tbSplit.Text = splitWord
        btnSave.Enabled = True        'Force property save
    End Sub

    Private Sub btnResetSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetSort.Click
        Dim sortKey As String

        ' If there is no exception entry, the sort-as text falls back to the current split text.
        sortKey = FindException(lbWord.Text, "sortkey")
        If sortKey <> "" Then
            tbSort.Text = WordFromKey(sortKey, 1, True)
        Else
            tbSort.Text = tbSplit.Text
        End If
        btnSave.Enabled = True        'Force property save
    End Sub

    Private Function FindException(ByVal word As String, ByVal fieldName As String) As String
        'This function gets the appropriate entry from the SplitExceptions Access table, if present
        Dim sqlString As String
        Dim Cm As OleDbCommand
        Dim Cn As OleDbConnection
        Dim lastId As Object
        Dim wp As OleDbParameter
        Dim stringResult As String

        ' The column name is concatenated into the SQL, and the word is matched as the binary
        ' value from BinaryLaoWord.
        sqlString = "SELECT " & fieldName & " FROM ExceptionWords WHERE (word=?)"
        Cn = ConnectCyteNexDatabase(False)
        Cn.Open()
        Cm = New OleDbCommand(sqlString, Cn)
        wp = New OleDbParameter("wordToFind", OleDbType.Binary)
        wp.Value = BinaryLaoWord(word, 32)
        Cm.Parameters.Add(wp)
        lastId = Cm.ExecuteScalar()
        Cn.Close()
        ' ExecuteScalar returns Nothing when no row matches; a DBNull value makes CStr throw, and
        ' that is caught below and also gives "".
        If lastId Is Nothing Then Return ""
        Try
            stringResult = CStr(lastId)
        Catch
            stringResult = ""
        End Try
        Return stringResult
    End Function


End Class
