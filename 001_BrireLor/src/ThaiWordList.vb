Friend Class ThaiWordList
    Private lgPrior As System.Windows.Forms.InputLanguage
    Private itemAdded As Integer
    Private dbConnection As System.Data.OleDb.OleDbConnection       ' database connection
    Private dAdapter As System.Data.OleDb.OleDbDataAdapter          ' to manage Thai word list
    Private tlAdapter As System.Data.OleDb.OleDbDataAdapter         ' to manage lao word list
    Private dTable As System.Data.DataTable                         ' table for dAdapter 
    Private tlTable As System.Data.DataTable                        ' table for tlAdapter (tl for Thai-Lao)
    Private tlBindingSource As BindingSource
    Private currentThai As String
    Private nThai As Integer
    Private RecordDirty As Boolean = False
    Private SavedLao As String
    Private SavedState As Integer

    Friend Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Keyboard state from before the dialog opened; it is restored whenever the form is
        ' deactivated or closed.
        SavedState = Initialization.GetLaoKeyState()
        ' Add any initialization after the InitializeComponent() call.
        dbConnection = Initialization.ConnectCyteNexDatabase(True)
        ' The connection stays open for the life of the form, and every command and adapter here
        ' uses it.
        dbConnection.Open()

        ' set up comboBox to list Thai words
        Dim sSQL As String = "SELECT Thai FROM tlWordList GROUP BY Thai ORDER BY Thai"
        dAdapter = New System.Data.OleDb.OleDbDataAdapter(sSQL, dbConnection)
        ' create a table to manage the adapter
        dTable = New System.Data.DataTable
        ' The column is added before binding so that DisplayMember and ValueMember "Thai" resolve
        ' even while the table is empty; Fill then adds rows to it.
        dTable.Columns.Add("Thai")
        ' bind the table to the combo box
        cbThai.DataSource = dTable
        cbThai.DisplayMember = "Thai"
        cbThai.ValueMember = "Thai"
        ' fill the table with the database info
        dAdapter.Fill(dTable)
        ' Baseline for the distinct-Thai count check in OnRowUpdated.
        nThai = dTable.Rows.Count

        '  Configure the data grid -- LaoWords
        With LaoWords
            ' Do not automatically generate the DataGridView columns.
            .AutoGenerateColumns = False
            'Adjust the properties of the DataGridView. 
            .RowTemplate.Height = 28
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToOrderColumns = False
            .ColumnHeadersVisible = True
            .RowHeadersVisible = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        End With

        ' set fonts
        Dim thFont As Font = New Font("Tahoma", 12)
        With LaoWords.Columns(0).DefaultCellStyle
            .Font = thFont
            .ForeColor = Color.MediumBlue
        End With
        Dim lFont As Font = New Font("Saysettha OT", 12)
        With LaoWords.Columns(1).DefaultCellStyle
            .Font = lFont
            .ForeColor = Color.DarkRed
        End With


        ' Set up an adapter to manage Thai-Lao word list.
        sSQL = "SELECT Thai,Lao,Gloss,Source,dflt FROM tlWordList WHERE (Thai=?)"
        ' The command builder derives INSERT, UPDATE and DELETE for tlAdapter from this SELECT, so
        ' every edited column has to stay in it.
        tlAdapter = New System.Data.OleDb.OleDbDataAdapter(sSQL, dbConnection)
        ' OLE DB takes positional ? parameters; ListLao sets this value before every Fill.
        tlAdapter.SelectCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("Thai", OleDb.OleDbType.BSTR))
        ' Add the event handler for the row update event. 
        AddHandler tlAdapter.RowUpdated, AddressOf OnRowUpdated

        ' The OleDbCommandBuilder object fills in the UPDATE, INSERT, and DELETE logic.
        Dim tlCommands As OleDb.OleDbCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder(tlAdapter)
        tlTable = New System.Data.DataTable
        ' Create a BindingSource and set its DataSource property to the database table.
        tlBindingSource = New BindingSource
        tlBindingSource.DataSource = tlTable
        ' Bind the DataGridView control to the BindingSource by setting the DataSource property.
        LaoWords.AutoGenerateColumns = False
        LaoWords.DataSource = tlBindingSource
        ' Direct columns to right fields in the table
        LaoWords.Columns(0).DataPropertyName = "Thai"
        LaoWords.Columns(1).DataPropertyName = "Lao"
        LaoWords.Columns(2).DataPropertyName = "Gloss"
        LaoWords.Columns(3).DataPropertyName = "Source"
        LaoWords.Columns(4).DataPropertyName = "dflt"

        ' Category items must be loaded before rows are listed, since a combo-box cell whose value
        ' is not in Items raises a DataError.
        UpdateCategoryList()

        If nThai = 0 Then
            ' no entries
            Exit Sub
        Else
            ' list first Lao word 
            ListLao(0)
        End If

    End Sub

    Private Sub UpdateCategoryList()
        ' update category drop-down list

        ' get drop-down list for category (named "Source" in tlTable)
        Dim dgComboBoxColumn As DataGridViewComboBoxColumn = LaoWords.Columns.Item(3)
        ' reset it
        dgComboBoxColumn.Items.Clear()
        ' "Main" is always the first item; the loop skips it so it is not listed twice.
        dgComboBoxColumn.Items.Add("Main")
        Dim Source As OleDb.OleDbCommand
        Dim listReader As OleDb.OleDbDataReader
        Dim sOrder As String = "SELECT Source FROM tlWordList GROUP BY Source"
        Source = New System.Data.OleDb.OleDbCommand(sOrder, dbConnection)
        listReader = Source.ExecuteReader()
        Dim s As String
        While listReader.Read
            Try
                ' GetString throws on a null Source, and the catch drops that row.
                s = listReader.GetString(0)
                If s <> "Main" Then
                    dgComboBoxColumn.Items.Add(s)
                End If
            Catch ex As Exception
                ' do nothing for empty cells
            End Try
        End While
        listReader.Close()
        Source.Dispose()
    End Sub

    Public Sub SetThai(ByVal sThai As String)
        ' called from CyteNex form if user double clicks Thai underlined 
        ' in main window, starts new word list
        cbThai.Text = sThai
        ListLao(0)
    End Sub

    ''' <summary>
    ''' ns only labels the error message so callers can be told apart, e.g. 700 when leaving the
    ''' combo box.
    ''' </summary>
    Private Sub ListLao(ByVal ns As Integer)
        ' fill the tlTable with the Lao entries corresponding selected Thai
        ' list Lao words for currently selected Thai word
        ' Filling the Thai list at load selects its first word before the Lao adapter exists.
        If tlAdapter Is Nothing Then Exit Sub
        lbDirty.Visible = False
        RecordDirty = False
        ' This also resets the baseline that OnRowUpdated compares against.
        nThai = cbThai.Items.Count
        If nThai = 0 Then
            Exit Sub
        End If
        ' set cbThai if necessary
        If cbThai.Text = "" Then cbThai.Text = dTable.Rows(0).Item(0).ToString
        ' exit if record already selected
        If cbThai.Text = currentThai Then Exit Sub
        ' re-list the Lao words for this Thai word.
        tlAdapter.SelectCommand.Parameters(0).Value = cbThai.Text
        ' currentThai changes only after a successful fill, so a failed load is retried on the
        ' next call with the same text.
        Try
            tlTable.Clear()
            tlAdapter.Fill(tlTable)
            tlBindingSource.ResetBindings(True)
            currentThai = cbThai.Text
        Catch ex As Exception
            MsgBox("Error (#" & ns & ") updating Lao word list:" & vbCrLf & ex.Message)
        End Try

        ' An unknown Thai word has no rows, so a new row is opened for its first Lao entry.
        If tlTable.Rows.Count = 0 Then
            ' end of dictionary, add new word
            InsertNewRow()
        End If

        ' Add stays disabled while the grid shows its new-row placeholder.
        btnAdd.Enabled = LaoWords.NewRowIndex = -1

        LaoWords.Columns(0).Visible = False
    End Sub

    Private Sub LaoWords_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles LaoWords.CellEndEdit
        ' for handling end of cell edit
        Try
            ' Removes the new-row placeholder. If no rows remain, the list is reloaded from the
            ' first Thai word.
            LaoWords.AllowUserToAddRows = False
            If LaoWords.Rows.Count = 0 Then
                ' no more Lao entries for current Thai, set cbThai to "" so that all entries are listed
                cbThai.Text = ""
                ListLao(1)
            End If
        Catch ex As Exception
            MsgBox("Cell edit end exception:" & vbCrLf & ex.Message)
        End Try

        btnAdd.Enabled = LaoWords.NewRowIndex = -1


    End Sub

    Private Sub LaoWords_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
     Handles LaoWords.CellEnter
        ' Lao font and keyboard -- turn on 
        ' when Lao word selected, cell entered with mouse click or tab key.
        If e.ColumnIndex = 1 Then
            ' This is Lao column
            ' Make sure focus is on LaoWords, not some other object.
            ' (otherwise getting LaoWords screws button and other non-text stuff)
            If LaoWords.Focused Then
                ' Only when the grid has focus, so the Lao keyboard is not switched on for
                ' buttons.
                BrireLor.LaoOn(True)
            End If
        Else
            BrireLor.LaoOn(False)
        End If


    End Sub

    Private Sub LaoWords_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LaoWords.CellLeave
        ' Lao font and keyboard when leaving cell
        Try
            BrireLor.LaoOn(True)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub LaoWords_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles LaoWords.CellValidating
        ' cell value validation, catches unmodified entries.
        ' First, handle "leaving a row" when dirty (user modified without ending editing)
        Dim i As Integer
        Try
            ' RecordDirty makes this block run only on the first change to a record. That way
            ' SavedLao keeps the value from before editing, not an intermediate one; OnRowUpdated
            ' clears RecordDirty after the save.
            If LaoWords.IsCurrentCellDirty And Not RecordDirty Then
                ' DataGridView's current cell is dirty (CurrentCellDirtyStateChanged not fired yet!)
                RecordDirty = True

                ' Since the RowEnter event isn't raised in the case where RowLeave is initiated from RowLeave, if 
                ' this is the first modification to a pre-existing record, 
                ' save Lao value in case of change. 
                ' NOTE: SavedLao is not cleared when a value is saved, there is a MUCH more elaborate method 
                ' in the text related to OnRowUpdated, that should NOT be modifed.
                SavedLao = LaoWords.CurrentRow.Cells(1).Value
                lbDirty.Visible = True
            End If

            If e.ColumnIndex = 1 Then
                ' validate to avoid blank entires or duplicates
                For i = 0 To LaoWords.Rows.Count - 1
                    If e.FormattedValue = "" Or (i <> e.RowIndex And e.FormattedValue = LaoWords.Rows(i).Cells(1).FormattedValue) Then
                        ' Lao entry must be unique and non-empty
                        lbWarning.Text = "Lao entries for each Thai word must be unique and non-blank."
                        lbWarning.Visible = True
                        ' Cancelling keeps focus in the Lao cell until the value is changed or the
                        ' edit is cancelled.
                        e.Cancel = True

                        BrireLor.LaoOn(True)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As InvalidCastException
            ' Invalid cast exception -- ??
            ' don't do anything -- possibly caused by cell changed while editing??
        Catch ex As Exception
            MsgBox("Cell validation error:" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub LaoWords_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LaoWords.CurrentCellDirtyStateChanged
        Dim i, n As Integer
        Try
            If LaoWords.CurrentCell.ColumnIndex = 4 Then
                ' THIS is the "Default" column

                ' PROBLEM:  Since these changes are never committed, don't get "CurrentCellDirtyChange",  also new row doesn't get added until the next cell is selected.
                ' Therefore, it's necessary to check n ot only the current cell's dirty state, but also such a change
                ' in the "default" column.

                ' The fix from the interwebs....
                If LaoWords.IsCurrentCellDirty Then
                    ' Committing makes CurrentCell.Value hold the new checkbox state. Without it,
                    ' the value read below would still be the old one.
                    LaoWords.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If

                If LaoWords.CurrentCell.Value = True Then
                    ' just changed value from false to true for Thai-Lao "Default" option for Lao word
                    ' Update all other default values to false.
                    n = LaoWords.CurrentCell.RowIndex
                    ' Keeps at most one default per Thai word: checking row 2 of 4 clears rows 0,
                    ' 1 and 3. Unchecking a box clears nothing else, so a word can end up with no
                    ' default.
                    For i = 0 To LaoWords.Rows.Count - 1
                        If i <> n Then
                            LaoWords.CurrentCell = LaoWords.Rows(i).Cells("dflt")
                            If LaoWords.Rows(i).Cells("dflt").Value = True Then
                                LaoWords.Rows(i).Cells("dflt").Value = False
                            End If
                        End If
                    Next
                    ' update current row to be selected
                    LaoWords.CurrentCell = LaoWords.Rows(n).Cells("dflt")
                End If
                ' Commit the value change now...
                Application.DoEvents()
                ' Saves at once; each changed row raises OnRowUpdated.
                tlAdapter.Update(tlTable)
            End If

        Catch ex As Exception
            MsgBox("Dirty state change exception: " & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub LaoWords_DefaultValuesNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles LaoWords.DefaultValuesNeeded
        ' add default values to Thai-Lao list
        Dim n As Integer = LaoWords.Rows.Count
        With e.Row
            .Cells("Thai").Value = currentThai
            .Cells("Lao").Value = ""
            .Cells("Gloss").Value = ""
            .Cells("Source").Value = "Main"
            ' Rows.Count already includes the row being added. Only a row added to an empty list
            ' (count 1) starts as the default; with one saved entry the count is 2 and the new row
            ' starts unchecked.
            .Cells("dflt").Value = n < 2
        End With
    End Sub

    Private Sub LaoWords_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LaoWords.GotFocus
        Try
            If LaoWords.CurrentCell.ColumnIndex = 1 Then
                ' activate Lao font & keyboard only for column 1 (Lao text)
                BrireLor.LaoOn(True)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub LaoWords_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
     Handles LaoWords.RowLeave
        ' Trap exit for invalid data, get out only if OK.
        ' test if rowvalidating just did not VALIDATE, and if so reset everything.

        Try
            ' EndEdit pushes the grid edit into tlTable before Update writes it. A failed Update
            ' is reported, and the row stays changed in tlTable and is sent again by the next
            ' Update.
            ' An edit already committed to the cell leaves the row clean but its change pending
            ' in tlTable, so the edit is ended first and any change is saved.
            tlBindingSource.EndEdit()
            If LaoWords.IsCurrentRowDirty Or tlTable.GetChanges() IsNot Nothing Then
                ' this is a new entry or an edit to an existing entry
                ' validate it before updating
                Try
                    tlAdapter.Update(tlTable)
                Catch ex As Exception
                    ' A new row that is still blank (the grid's placeholder) waits for its Lao word.
                    If tlTable.Select("Lao IS NOT NULL", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                        MsgBox("Error updating Thai-Lao word list after editing entry" & vbCrLf & ex.Message)
                    End If
                End Try
            End If
            ' all done, really have left row
            lbWarning.Visible = False
            ' leave the row unchanged
        Catch ex As Exception
            MsgBox("Row exit exception:" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub LaoWords_RowValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles LaoWords.RowValidating
        ' validation code for rows
        Dim row As DataGridViewRow
        If Not LaoWords.IsCurrentRowDirty Then
            ' row is clean, do nothing
            Exit Sub
        End If
        Try
            ' row is dirty, possibly an uncommitted change (which has been left), get this row
            row = LaoWords.Rows(e.RowIndex)
            ' A dirty row with a blank Lao cell cannot be left. The Lao cell is made current and
            ' put into edit mode before the row change is cancelled.
            If row.Cells(1).FormattedValue = "" Then
                ' make sure pattern is non-blank
                lbWarning.Text = "Lao entries for each Thai word must be unique and non-blank."
                lbWarning.Visible = True
                row.Cells(1).Selected = True
                ' set focus before canceling
                LaoWords.CurrentCell = LaoWords.Rows(e.RowIndex).Cells(1)
                LaoWords.BeginEdit(False)
                e.Cancel = True
                Exit Sub
            End If
            ' passed the test, get rid of the warning
            lbWarning.Visible = False
            ' now handle general validation here
        Catch ex As Exception
            ' trap exceptions (InvalidCastException is pretty common...)
            MsgBox("Row validation exception:" & vbCrLf & ex.Message)
        End Try
    End Sub


    Private Sub LaoWords_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
     Handles LaoWords.UserDeletedRow
        ' handle updating onre the row has been deleted
        Try
            tlAdapter.Update(tlTable)
        Catch ex As Exception
            MsgBox("Error updating Thai-Lao word list after deleting entry" & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub LaoWords_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles LaoWords.UserDeletingRow
        ' handle deletions from Thai-Lao table
        ' If cancel = true, then deletion cancels.
        e.Cancel = False            ' default
        ' With Rows.Count at 1 this is the only entry for the Thai word, so deleting it removes
        ' that Thai word from the dictionary. Confirmation is asked only in that case, and never
        ' for a row with a blank Thai or Lao cell.
        If LaoWords.Rows.Count = 1 Then
            ' last word ALWAYS must be blank, so don't ask in this case
            If e.Row.Cells(0).FormattedValue = "" Or e.Row.Cells(1).FormattedValue = "" Then
                e.Cancel = False
            ElseIf LaoStrings.YesNoThai("Remove the Thai entry " & e.Row.Cells(0).FormattedValue & " from the Thai - Lao dictionary?") = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If

        ' The spell-check removal is offered before the row goes; UserDeletedRow then writes the
        ' delete to the database.
        If Not e.Cancel Then
            ' remove Lao word from the word list there, if user-defined
            RemoveLaoIfUserDefined(e.Row.Cells(1).FormattedValue)
        End If

    End Sub

    Private Sub RemoveLaoIfUserDefined(ByVal sLao As String)
        ' remove the LAo word from the spell-checking list ONLY IF USER-DEFINED
        If LaoDictionary.UserWord(sLao) Then
            ' just to be sure
            If LaoStrings.YesNo("Remove " & sLao & " from the Lao spell-checking word list?", False) = MsgBoxResult.Yes Then
                BrireLor.DeleteWord(sLao)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once for each row sent by tlAdapter.Update, including deletes as well as inserts and
    ''' updates. Each call reloads the spell checker's Thai-Lao list.
    ''' </summary>
    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        ' This handler is called when the adapter has attempted to update 
        ' one row of data, but we handle ONLY updates or inserts here

        ' disable the ability of the DataGridView to add a new record here
        LaoWords.AllowUserToAddRows = False ' just to be sure
        ' A row the database refused is not saved: the adapter then raises the error, which
        ' RowLeave reports.
        If args.Errors IsNot Nothing Then Return

        ' reload the Thai-Lao word list in the spell checker, since that list may have changed
        ThaiDictionary.ReloadThaiLao(dbConnection)
        ' Parameters(1) is the Lao value because the command builder lists parameters in the
        ' SELECT column order Thai, Lao, Gloss, Source, dflt. Reordering that SELECT changes which
        ' value goes to the spell checker.
        If args.StatementType = StatementType.Insert Then
            ' added a record, so add new Lao word
            BrireLor.AddWord(args.Command.Parameters(1).Value)
        End If

        btnAdd.Enabled = True
        ' Select Lao word if possible, because .NET GridView does not keep default value in dropdown combobox selected 
        ' after cell exit
        Try
            LaoWords.CurrentRow.Cells(1).Selected = True
        Catch ex As Exception
            ' do nothing
        End Try

        ' record is now saved, cell is not "dirty" anymore.
        RecordDirty = False
        lbDirty.Visible = False

        ' quick sanity check, make sure number of Thai words has not changed
        Dim tlCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT Count(*) FROM (SELECT DISTINCT Thai FROM tlWordList) AS T", dbConnection)
        ' nThai is the distinct Thai count from the last ListLao. Comparing it with a fresh count
        ' shows whether this save created or removed a Thai word: for example, 40 before and 41
        ' after an insert under a new Thai word.
        Dim newN As Integer = tlCmd.ExecuteScalar
        ' An equal count means the change stayed within the current Thai word, so the only
        ' follow-up is the Lao word that was replaced.
        If newN = nThai Then
            ' no change to Thai word list, a good thing, but then the Lao word may have changed
            ' Remove LAo word if necessary
            If SavedLao <> "" Then
                ' need to check whether or not last Lao entry was user-defined
                If SavedLao <> LaoWords.CurrentRow.Cells(1).Value Then
                    ' SavedLao holds the Lao value captured in CellValidating before the row's
                    ' first edit. If the saved row now holds a different word, the old one may be
                    ' removed from the spell-check list.
                    RemoveLaoIfUserDefined(SavedLao)
                End If
            End If

        Else
            ' Thai-Lao list has changed illegally, so fix
            Dim s As String, str As String
            ' A smaller count means the last entry of a Thai word was removed, and blank text
            ' makes ListLao fall back to the first Thai word. A larger count means a new Thai
            ' word, which is selected again after the refill.
            If newN < nThai Then
                ' word deleted
                s = "deleting word from "
                str = ""
            Else
                ' word inserted
                s = "inserting word into "
                str = currentThai
            End If

            Try
                ' re-list the Thai words.
                dTable.Clear()
                dAdapter.Fill(dTable)
                cbThai.Text = str
                ListLao(2)
            Catch ex As Exception
                MsgBox("Exception while " & s & "the Thai word list:" & ex.Message)
            End Try

        End If
        '   entries are now updated and saved, clear any saved Lao words (may have been None, so clear them here)
        SavedLao = ""
    End Sub

    Private Sub ThaiWordList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' called when form is brought up, turn on Lao font if necessary
        If LaoWords.Focused Then
            ' make sure this is Thai-Lao window in focus for purposes of getting the 
            ' right font property
            If LaoWords.IsCurrentCellInEditMode Then
                ' editing cell
                If LaoWords.CurrentCell.OwningColumn.Index = 1 Then
                    ' Lao cell, activate Lao font and keyboard
                    ' Make sure focus is on LaoWords, not some other object.
                    ' (otherwise getting LaoWords screws button and other non-text stuff)
                    BrireLor.LaoOn(True)
                End If
            End If
        End If
    End Sub

    Private Sub ThaiWordList_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        SetLaoKeyState(SavedState, 3)
    End Sub

    Private Sub ThaiWordList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' close the Thai-Lao word list routine (by user clicking close button).  
        ' Make sure that the spell checking Thai-Lao list has been 
        ' updated with any changes in the tlWordList table.
        ThaiDictionary.ReloadThaiLao(dbConnection)
        SetLaoKeyState(SavedState, 3)
        dbConnection.Close()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        BrireLor.LaoOn(False)
        Dim exportDialog As ExportThai = New ExportThai(dbConnection)
        ' current non-Lao key state
        Dim clear As Boolean = False
        Dim dlgResult As Windows.Forms.DialogResult
        Dim sCategories As String
        With exportDialog
            dlgResult = .ShowDialog
            sCategories = exportDialog.cbLists.SelectedValue
            ' keep setting from last time
            clear = exportDialog.xbClear.Checked
        End With
        If dlgResult = Windows.Forms.DialogResult.Cancel Then
            ' cancelled
            Exit Sub
        End If

        ' Open save file dialog to get filename for export
        Dim optionsFileDialog As New SaveFileDialog
        Dim fileName As String = ""
        With optionsFileDialog
            .AddExtension = True
            .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .Title = "Save exported Thai-Lao word list as..."
            .OverwritePrompt = True
            .RestoreDirectory = True
            ' present the dialog and receive the file path from the user
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                fileName = .FileName
            End If
        End With
        If fileName = "" Then
            Exit Sub
        End If

        Dim listReader As OleDb.OleDbDataReader
        Dim aField As String
        Dim i As Integer
        Dim defaultLao As Boolean = False
        Dim stWriter As New System.IO.StreamWriter(fileName)
        ' for tl table...
        Dim sOrder As String = "SELECT Thai,Lao,Gloss,Source,dflt FROM tlWordList"
        ' "All" means no filter; any other value is matched exactly against Source.
        If sCategories <> "All" Then
            sOrder &= " WHERE (Source=?)"
        End If
        Dim command As New OleDb.OleDbCommand(sOrder, dbConnection)
        If sCategories <> "All" Then
            command.Parameters.AddWithValue("Source", If(sCategories, ""))
        End If
        listReader = command.ExecuteReader()
        Dim col As Exception
        Dim line As String
        line = "Thai" & vbTab & "Lao" & vbTab & "Gloss" & vbTab & "Source" & vbTab & "(Default)"
        stWriter.WriteLine(line)
        While listReader.Read
            ' line by line...
            line = ""
            ' Fields 0 to 3 are each followed by a tab, then "*" marks the default, e.g.
            ' Thai<TAB>Lao<TAB>gloss<TAB>Main<TAB>*. Import reads the same layout.
            For i = 0 To 3 Step 1
                Try
                    ' note field i may not be numeric, but that's OK here cause 
                    ' GetString will still return a string, just like any other type
                    aField = listReader.GetString(i)
                    line &= aField & vbTab
                Catch col
                    ' column valued might be blank, so just leave it blank!
                    line &= vbTab
                End Try
            Next
            ' lastly, default option
            If Not IsDBNull(listReader.GetBoolean(4)) Then
                If listReader.GetBoolean(4) Then line &= "*"
            End If
            stWriter.WriteLine(line)
        End While

        stWriter.Close()
        listReader.Close()
        ' Deletion is offered only after the file is written and closed, so the exported entries
        ' are on disk first.
        If Not clear Then Exit Sub
        If MsgBox("Are you sure you want to remove " & sCategories.ToUpper & " entries from the Thai-Lao word list?", _
               MsgBoxStyle.Question + vbYesNo, MYCAPTION) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Delete all word list entries that match the selected category
        ' tlWordList commands
        sOrder = "DELETE * FROM tlWordList"
        If sCategories <> "All" Then
            sOrder &= " WHERE (Source=?)"
        End If
        ' The same command object is reused, so the Source parameter added for the SELECT also
        ' fills the ? of the DELETE.
        command.CommandText = sOrder
        Dim n As Integer = command.ExecuteNonQuery()
        ' reload the Thai-Lao word list in the spell checker, since that list may have changed
        ThaiDictionary.ReloadThaiLao(dbConnection)

        ' notify user
        MsgBox(n & " Lao entries removed from the Thai-Lao word list", MsgBoxStyle.Information, MYCAPTION)

        ' dAdapter -- update Thai word list
        dTable.Clear()
        dAdapter.Fill(dTable)

        ' Empty the Thai-Lao list if no entries exist anymore, 
        ' otherwise re-list for Thai word
        If dTable.Rows.Count > 0 Then
            ' just reset the Lao list for the current Thai word
            cbThai.Text = currentThai
            ' Cleared so that ListLao lists the word again, not keep its deleted rows.
            currentThai = ""
            ListLao(4)
        Else
            ' reset everything
            cbThai.Text = ""
            tlTable.Clear()
            tlBindingSource.ResetBindings(True)
        End If

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        BrireLor.LaoOn(False)
        Dim optionsFileDialog As New OpenFileDialog
        Dim fileName As String = ""
        With optionsFileDialog
            .AddExtension = True
            .CheckFileExists = True
            .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .Title = "Select Thai-Lao word list to import..."
            .RestoreDirectory = True
            ' present the dialog and receive the file path from the user
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                fileName = .FileName
            End If
        End With
        If fileName = "" Then
            Exit Sub
        End If
        ' copy file to entries
        Dim stReader As New System.IO.StreamReader(fileName)
        Dim tlCommand As Data.OleDb.OleDbCommand = New Data.OleDb.OleDbCommand
        tlCommand.Connection = dbConnection
        Dim command As String
        Dim line As String
        Dim arr() As String
        Dim nFields As Integer
        Dim n As Integer
        Dim sThai As String
        Dim sLao As String
        Dim sGloss As String
        Dim sSource As String
        Dim def As Boolean
        While Not stReader.EndOfStream
            line = stReader.ReadLine
            arr = line.Split(Chr(9))
            nFields = arr.Length
            ' Lines with fewer than two tab-separated fields are skipped. Only the first character
            ' of each field is tested below: 3584 to 3711 is the Unicode Thai block (U+0E00 to
            ' U+0E7F). The header line Export writes starts with "T", so it is skipped.
            If nFields >= 2 Then
                ' at least two fields present
                sThai = Trim(arr(0))
                ' must be a nonblank entry
                If sThai.Length = 0 Then
                    Continue While
                ElseIf AscW(sThai) < 3584 Or AscW(sThai) > 3711 Then
                    ' must be a nonblank entry with Thai characters
                    Continue While
                End If
                ' must be a nonblank entry with Lao characters 
                sLao = Trim(arr(1))
                ' 3712 to 3839 is the Lao block (U+0E80 to U+0EFF). Again only the first character
                ' is checked, so any text after it passes.
                If sLao.Length = 0 OrElse AscW(sLao) < 3712 OrElse AscW(sLao) > 3839 Then
                    ' must be a nonblank entry with Lao characters
                    Continue While
                End If

                ' (ignore any other non-Thai non-Lao character, like numbers, etc.)
                ' valid entry
                ' get the Category code and gloss, if possible
                If nFields > 3 Then
                    sSource = Trim(arr(3))
                Else
                    sSource = "Main"
                End If
                ' make sure it is not empty
                If sSource.Length = 0 Then sSource = "Main"

                If nFields > 2 Then
                    sGloss = Trim(arr(2))
                Else
                    sGloss = ""
                End If
                ' Default?
                If nFields > 4 Then
                    ' Only an exact "*" marks the default. A line with fewer than five fields is
                    ' always imported as default, so one Thai word can end up with several
                    ' defaults.
                    def = arr(4) = "*"
                Else
                    def = True
                End If
                command = "INSERT INTO tlWordList (Thai,Lao,Gloss,Source,dflt) VALUES (?,?,?,?,?)"
                tlCommand.CommandText = command
                ' The command is reused for every line. Parameters are cleared and re-added in the
                ' INSERT column order because OLE DB binds them by position.
                tlCommand.Parameters.Clear()
                tlCommand.Parameters.AddWithValue("Thai", sThai)
                tlCommand.Parameters.AddWithValue("Lao", sLao)
                tlCommand.Parameters.AddWithValue("Gloss", sGloss)
                tlCommand.Parameters.AddWithValue("Source", sSource)
                tlCommand.Parameters.AddWithValue("dflt", def)
                Try
                    ' n counts only rows actually inserted; a line the database rejects is
                    ' skipped.
                    n += tlCommand.ExecuteNonQuery()
                Catch ex As Exception
                    ' for now, just ignore it.
                End Try
            End If
        End While
        stReader.Close()

        ' Rebuilds the category drop-down so categories from the file appear.
        UpdateCategoryList()
        ' reload the Thai-Lao word list in the spell checker, since that list may have changed
        ThaiDictionary.ReloadThaiLao(dbConnection)
        ' notify user
        MsgBox(n & " entries inserted into the Thai-Lao word list", MsgBoxStyle.Information, MYCAPTION)

        ' dAdapter -- update Thai word list
        dTable.Clear()
        dAdapter.Fill(dTable)
        cbThai.Text = currentThai
        ' Cleared so that ListLao lists the word again, with its imported entries.
        currentThai = ""
        ListLao(5)
    End Sub

    Private Sub cbThai_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbThai.GotFocus
        ' turn off Lao
        BrireLor.LaoOn(False)
        ' turn to Thai
        For Each language As System.Windows.Forms.InputLanguage In System.Windows.Forms.InputLanguage.InstalledInputLanguages
            ' Uses the first installed language whose culture name starts with "THAI"; lgPrior is
            ' recorded only when one is found.
            If language.Culture.DisplayName.ToUpper().StartsWith("THAI") Then
                lgPrior = System.Windows.Forms.InputLanguage.CurrentInputLanguage
                System.Windows.Forms.InputLanguage.CurrentInputLanguage = language
                Exit For
            End If
        Next
    End Sub

    Private Sub cbThai_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbThai.Leave
        ' update Thai-Lao word list if leaving new word
        Try
            ' The two differ when the text was typed rather than picked, so typing a new Thai word
            ' lists or opens its entries on leaving.
            If cbThai.Text <> cbThai.SelectedValue Then
                ' Lao list must be updated when new word entered, not selected from pull-down list
                ListLao(700)
            End If
        Catch ex As Exception
            MsgBox("Unable to update Lao word list when leaving Thai entry")
        End Try
    End Sub

    Private Sub cbThai_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbThai.LostFocus
        ' restore the prior input language (the default one when no Thai language was switched to)
        System.Windows.Forms.InputLanguage.CurrentInputLanguage = If(lgPrior, System.Windows.Forms.InputLanguage.DefaultInputLanguage)
    End Sub

    Private Sub cbThai_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbThai.SelectedIndexChanged
        ' handle drop-down list of Thai words
        Try
            With TryCast(sender, ComboBox)
                ' SelectedIndex is -1 while text is being typed; typed words are handled in
                ' cbThai_Leave.
                If .SelectedIndex >= 0 Then
                    ' real selection, not default
                    ListLao(701)
                End If
            End With
        Catch ex As Exception
            MsgBox("Unable to update Lao word list on changing Thai word")
        End Try

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' add a word to the Thai word list (tlTable)
        Try
            If cbThai.Text.Length > 0 Then
                InsertNewRow()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. currentThai must be set before the new row appears, because
    ''' DefaultValuesNeeded copies it into the Thai cell. DoEvents lets the grid create that row
    ''' before NewRowIndex is read.
    ''' </summary>
    Private Sub InsertNewRow()
        ' Set beginning of update

        ' Switch to add new Thai word
        currentThai = cbThai.Text
        ' The table gives the new row the same defaults, for a grid that raises no
        ' DefaultValuesNeeded (Mono's).
        tlTable.Columns("Thai").DefaultValue = currentThai
        tlTable.Columns("Source").DefaultValue = "Main"
        tlTable.Columns("dflt").DefaultValue = tlTable.Rows.Count = 0

        btnAdd.Enabled = False

        LaoWords.AllowUserToAddRows = True
        ' wait for record to be added
        Application.DoEvents()
        LaoWords.ClearSelection()
        ' Set the active cell to the Lao word entry to start editing there.
        ' dataGridView automatically adds a row after current row
        LaoWords.CurrentCell = LaoWords.Rows(LaoWords.NewRowIndex).Cells(1)
        LaoWords.BeginEdit(False)
        BrireLor.LaoOn(True)

    End Sub

    ''' <summary>
    ''' If CancelEdit throws, the fallback selects the first Thai word, which needs dTable to have
    ''' at least one row.
    ''' </summary>
    Private Sub LaoWords_EscapeOnFirstRowPressed() Handles LaoWords.EscapeOnFirstRowPressed
        ' ending editing due to ESC keypress -- only pressed ONCE for abort, revert to original word.
        Try
            ' Valid entries should be committed before the escape press results in the EscapeOnFirstRowPressed
            ' event, so the entry should always be valid before edits end.
            LaoWords.CancelEdit()
        Catch
            ' must be a brand new entry
            ' returning to the top of the list
            cbThai.Text = dTable.Rows(0).Item(0).ToString
        End Try
        ' refresh list
        ListLao(8)
        cbThai.Focus()
        BrireLor.LaoOn(False)

    End Sub

    Private Sub LaoWords_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) _
     Handles LaoWords.RowsRemoved
        ' got rid of a record via down-arrow that is not saved.
        If LaoWords.NewRowIndex = -1 And Not LaoWords.IsCurrentRowDirty Then
            ' no added records, whose Thai entry has not been committed, 
            ' so reset "dirty" indicator
            lbDirty.Visible = False
            ' The placeholder row was removed with no pending change, so the unsaved-change marker
            ' is cleared.
            RecordDirty = False
        End If

    End Sub


    Private Sub LaoWords_ColumnHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
      Handles LaoWords.ColumnHeaderMouseDoubleClick
        If e.ColumnIndex = 3 Then
            ' Add a category
            BrireLor.LaoOn(False)
            ' TopMost is turned off so the InputBox is not hidden behind this form, and turned
            ' back on afterwards.
            Me.TopMost = False
            Dim dgComboBoxColumn As DataGridViewComboBoxColumn
            Dim s As String = InputBox("Enter new category name for entries in the Thai-Lao word list:", _
                               "Thai-Lao word list Categories")
            Me.TopMost = True

            dgComboBoxColumn = LaoWords.Columns.Item(3)

            If s <> "" Then
                ' The category goes only into the drop-down. It reaches the database once a row
                ' uses it, and UpdateCategoryList drops it again if no row does.
                If Not dgComboBoxColumn.Items.Contains(s) Then
                    dgComboBoxColumn.Items.Add(s)
                End If
            End If
        End If

    End Sub

    Private Sub ThaiWordList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TopMost = True
    End Sub

    Private Sub ThaiWordList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ForceInFront(Me.Handle)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub


End Class
