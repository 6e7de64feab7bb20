Imports System.Reflection

''' <summary>
''' The Lao and Thai-Lao word list screens, through their own handlers and dialogs.
''' </summary>
<Collection("BrireLor")>
Public Class WordListTests

    ''' <summary>
    ''' EnableInsertion is asked about each text: one consonant, or two bare consonants, is refused,
    ''' while a vowel with a consonant (ເກ, ກະ) or a full syllable (ກາງ) is accepted.
    ''' </summary>
    <Fact>
    Public Sub InsertionNeedsTwoCharactersOfAForm()
        Dim list As New WordList
        list.Show()
        Try
            Dim combo As ComboBox = DialogAnswer.Field(Of ComboBox)(list, "_List")
            For Each t In {New With {.s = "ກ", .ok = False}, New With {.s = "ເກ", .ok = True}, New With {.s = "ກະ", .ok = True},
                           New With {.s = "ກກ", .ok = False}, New With {.s = "ກາງ", .ok = True}}
                combo.Text = t.s
                Assert.Equal(t.ok, CBool(DialogAnswer.CallPrivate(list, "EnableInsertion", t.s)))
            Next
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ImportsExportsAndFiltersUserWords()
        Dim file As String = IO.Path.GetTempFileName()
        ' The file holds a header, a non-Lao line, two new words, the built-in ລາວ, and ເມືອງລາວ
        ' with a * in its fifth tab field.
        IO.File.WriteAllLines(file, {"Lao word" & vbTab & "Lao syllables", "not Lao", "ກາງຄືນ", "ລາວ", "ເມືອງລາວ" & vbTab & vbTab & vbTab & vbTab & "*"})
        Dim list As New WordList
        list.Show()
        Try
            ' Two added; the built-in ລາວ is skipped; the header and the non-Lao line are passed over.
            Using answer As New DialogAnswer(file, "Open", "OK")
                DialogAnswer.CallPrivate(list, "btnImport_Click", Nothing, EventArgs.Empty)
                ' Two captions: the open file dialog and the closing report.
                Assert.Equal(2, answer.Captions.Count)
            End Using
            ' The grid's table is refilled in place, so this one reference shows each reload that
            ' the radio buttons and the box cause.
            Dim rows As DataTable = DialogAnswer.Field(Of DataSet)(list, "dbDataSet").Tables(0)
            DialogAnswer.Field(Of RadioButton)(list, "_rbUser").Checked = True
            Assert.Equal(2, rows.Rows.Count)
            ' All entries from ເ: the old spelling shows only with its box.
            DialogAnswer.Field(Of RadioButton)(list, "_rbAll").Checked = True
            DialogAnswer.CallPrivate(list, "ReloadList", "ເມືອງ", True)
            Assert.Equal(1, rows.Rows.Count)
            ' Checking the old-spelling box reloads the list by itself, raising the count from 1
            ' to 2.
            DialogAnswer.Field(Of CheckBox)(list, "_xbOld").Checked = True
            Assert.Equal(2, rows.Rows.Count)
            ' Export writes them as import reads them, and removes them when asked.
            IO.File.Delete(file)
            ' The answers go in order: Save in the file dialog, Yes to removing the exported
            ' words, and OK to the report.
            Using answer As New DialogAnswer(file, "Save", "Yes", "OK")
                DialogAnswer.CallPrivate(list, "btnExport_Click", Nothing, EventArgs.Empty)
            End Using
            Dim lines() As String = IO.File.ReadAllLines(file)
            Assert.Equal(3, lines.Length)
            ' Each line has six tab-separated fields: the word, its split with zero-width spaces,
            ' two sort keys with one six-part group per syllable, and two fields left empty here.
            Assert.Equal("ກາງຄືນ" & vbTab & "ກາງ" & ChrW(&H200B) & "ຄືນ" & vbTab & "x01.00.04.03.0.00x03.00.13.07.0.00" & vbTab & "x01.00.03.04.0.00x03.00.07.13.0.00" & vbTab & vbTab, lines(1))
            ' The * of ເມືອງລາວ comes back in the fifth field, where import read it.
            Assert.EndsWith(vbTab & "*" & vbTab, lines(2))
            DialogAnswer.Field(Of RadioButton)(list, "_rbUser").Checked = True
            Assert.Equal(0, rows.Rows.Count)
        Finally
            list.Close()
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' RomanizeSyllables puts a ? in a word that breaks the spelling rules. That precondition is
    ''' checked first; then answering No to the question leaves the word out.
    ''' </summary>
    <Fact>
    Public Sub AddsAskingAboutSpellingAndShowsProperties()
        Dim list As New WordList
        list.Show()
        Dim combo As ComboBox = DialogAnswer.Field(Of ComboBox)(list, "_List")
        Try
            ' A word that breaks the spelling rules is added only when confirmed.
            Assert.Contains("?", Romanization.RomanizeSyllables("ກ່ກ່"))
            combo.Text = "ກ່ກ່"
            Using answer As New DialogAnswer(Nothing, "No")
                DialogAnswer.CallPrivate(list, "btnAdd_Click", Nothing, EventArgs.Empty)
                Assert.Equal(1, answer.Captions.Count)
            End Using
            Assert.False(LaoDictionary.UserWord("ກ່ກ່"))
            combo.Text = "ກາງຄືນ"
            ' A word that keeps the rules is added with no question, so no DialogAnswer is needed.
            DialogAnswer.CallPrivate(list, "btnAdd_Click", Nothing, EventArgs.Empty)
            Assert.True(LaoDictionary.UserWord("ກາງຄືນ"))
            ' Properties shows the word's split, sort-as and romanization, and saves a change.
            Dim rows As DataTable = DialogAnswer.Field(Of DataSet)(list, "dbDataSet").Tables(0)
            Dim row As DataRow = rows.Select("tword = 'ກາງຄືນ'")(0)
            ' WordProperties shows the split with hyphens, while the row stores it with a
            ' zero-width space; the romanization joins syllables with a soft hyphen.
            Using properties As New WordProperties(row)
                Assert.Equal("ກາງ-ຄືນ", properties.tbSplit.Text)
                Assert.Equal("ກາງ-ຄືນ", properties.tbSort.Text)
                Assert.Equal("kaang" & ChrW(&HAD) & "khueen", properties.tbRoman.Text)
                properties.xbOld.Checked = True
                DialogAnswer.CallPrivate(properties, "btnSave_Click", Nothing, EventArgs.Empty)
            End Using
            Assert.True(CBool(row("oldsp")))
            Assert.Equal("ກາງ" & ChrW(&H200B) & "ຄືນ", row("splitword"))
        Finally
            Using connect = Initialization.ConnectCyteNexDatabase(False)
                connect.Open()
                LaoDictionary.DeleteWordFromUserList("ກາງຄືນ", connect)
                LaoDictionary.DeleteWordFromUserList("ກ່ກ່", connect)
            End Using
            list.Close()
        End Try
    End Sub

    ''' <summary>
    ''' SetThai loads the entries of ไทย, one row here. A new row is saved only when the grid's
    ''' current cell moves to another row.
    ''' </summary>
    <Fact>
    Public Sub ThaiLaoGridSavesARowWhenItIsLeft()
        Dim form As New ThaiWordList
        form.Show()
        Try
            form.SetThai("ไทย")
            Dim grid As DataGridView = DialogAnswer.Field(Of DataGridView)(form, "_LaoWords")
            Dim table As DataTable = DialogAnswer.Field(Of DataTable)(form, "tlTable")
            Assert.Equal(1, table.Rows.Count)
            ' Add opens a new row at its Lao cell; leaving the row saves it.
            DialogAnswer.CallPrivate(form, "btnAdd_Click", Nothing, EventArgs.Empty)
            grid.CurrentCell.Value = "ປະເທດໄທ"
            ' Moving to row 0 leaves the new row, and that is what saves it.
            grid.CurrentCell = grid.Rows(0).Cells(1)
            ' The new row reached the word list, and its Lao word the user list.
            Assert.Equal("ໄທ,ປະເທດໄທ", ThaiDictionary.Dict("ไทย"))
            Assert.True(LaoDictionary.UserWord("ປະເທດໄທ"))
            ' The Delete key deletes the row's entry, then the grid's UserDeletedRow saves it.
            Dim row As DataGridViewRow = grid.Rows(1)
            ' Deleting from code raises no UserDeletedRow, so the table row is deleted and the
            ' handler is called as the grid would call it.
            table.Rows(1).Delete()
            DialogAnswer.CallPrivate(form, "LaoWords_UserDeletedRow", grid, New DataGridViewRowEventArgs(row))
            Assert.Equal("ໄທ", ThaiDictionary.Dict("ไทย"))
        Finally
            Setup.Server.DeleteWord("ປະເທດໄທ")
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An insert made straight in the database before the row is left makes the form's save of the
    ''' same pair fail, and one message is answered.
    ''' </summary>
    <Fact>
    Public Sub ThaiLaoGridReportsARowTheDatabaseRefuses()
        Dim form As New ThaiWordList
        form.Show()
        Try
            form.SetThai("ไทย")
            Dim grid As DataGridView = DialogAnswer.Field(Of DataGridView)(form, "_LaoWords")
            ' Another user stores the same entry before this row is left.
            DialogAnswer.CallPrivate(form, "btnAdd_Click", Nothing, EventArgs.Empty)
            grid.CurrentCell.Value = "ປະເທດໄທ"
            Setup.ThaiLaoSql("INSERT INTO tlWordList (Thai,Lao,dflt) VALUES (?,?,?)", "ไทย", "ປະເທດໄທ", False)
            Using answer As New DialogAnswer(Nothing, "OK")
                grid.CurrentCell = grid.Rows(0).Cells(1)
                Assert.Equal(1, answer.Captions.Count)
            End Using
            ' Nor is the refused row taken as saved: its Lao word is not added to the user list.
            Assert.False(LaoDictionary.UserWord("ປະເທດໄທ"))
            ' RejectChanges drops the refused row so the form holds no pending change when it
            ' closes.
            DialogAnswer.Field(Of DataTable)(form, "tlTable").RejectChanges()
        Finally
            Setup.ThaiLaoSql("DELETE FROM tlWordList WHERE Lao=?", "ປະເທດໄທ")
            Setup.Server.DeleteWord("ປະເທດໄທ")
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The first line has an empty Lao field and is skipped; the second carries Spare in its fourth
    ''' field, the Source that SpareEntriesRemoved deletes by.
    ''' </summary>
    <Fact>
    Public Sub ThaiLaoImportSkipsALineWithoutLao()
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"แมว" & vbTab & vbTab & "cat", "ไทย" & vbTab & "ປະເທດໄທ" & vbTab & "Thailand" & vbTab & "Spare"})
        Dim form As New ThaiWordList
        form.Show()
        Try
            Using answer As New DialogAnswer(file, "Open", "OK")
                DialogAnswer.CallPrivate(form, "btnImport_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, answer.Captions.Count)
            End Using
            Assert.Contains("ປະເທດໄທ", ThaiDictionary.Dict("ไทย"))
            Assert.False(ThaiDictionary.Dict.ContainsKey("แมว"))
        Finally
            form.Close()
            IO.File.Delete(file)
            SpareEntriesRemoved()
        End Try
    End Sub

    ''' <summary>
    ''' The spare entry gives the first Thai word a second row in a category of its own, so
    ''' exporting that category with clearing on drops the shown list from 2 rows to 1.
    ''' </summary>
    <Fact>
    Public Sub ThaiLaoExportWithClearListsTheShownWordAgain()
        ' The first Thai word gets an entry of its own category, which the export removes.
        Setup.ThaiLaoSql("INSERT INTO tlWordList (Thai,Lao,Source,dflt) VALUES (?,?,?,?)", "ขอบคุณ", "ຂອບໃຈຫຼາຍ", "Spare", False)
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.Delete(file)
        Dim form As New ThaiWordList
        form.Show()
        Try
            Dim table As DataTable = DialogAnswer.Field(Of DataTable)(form, "tlTable")
            Assert.Equal(2, table.Rows.Count)
            ' The answers go in order: OK on ExportThai after Prepare picks Spare and ticks
            ' clearing, Save in the file dialog, Yes to removing, and OK to the report.
            Using answer As New DialogAnswer(file, "OK", "Save", "Yes", "OK")
                answer.Prepare = Sub(f)
                                     If TypeOf f Is ExportThai Then
                                         CType(f, ExportThai).cbLists.SelectedItem = "Spare"
                                         CType(f, ExportThai).xbClear.Checked = True
                                     End If
                                 End Sub
                DialogAnswer.CallPrivate(form, "btnExport_Click", Nothing, EventArgs.Empty)
                Assert.Equal(4, answer.Captions.Count)
            End Using
            Assert.Equal(1, table.Rows.Count)
        Finally
            form.Close()
            IO.File.Delete(file)
            SpareEntriesRemoved()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the Spare entries and reloads the Thai-Lao dictionary so that later tests see the
    ''' list as it was.
    ''' </summary>
    Private Shared Sub SpareEntriesRemoved()
        Setup.ThaiLaoSql("DELETE FROM tlWordList WHERE Source=?", "Spare")
        ThaiDictionary.ReloadThaiLao()
    End Sub

End Class
