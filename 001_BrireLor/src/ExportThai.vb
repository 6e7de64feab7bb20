Imports System.Data.OleDb

''' <summary>
''' Export choices for the Thai-Lao word list: all entries or one Source category, and whether to
''' remove the exported entries afterwards.
''' </summary>
Public Class ExportThai
    Inherits System.Windows.Forms.Form

    Friend cbLists As ComboBox
    Friend xbClear As CheckBox

    Public Sub New(ByVal dbConnection As OleDbConnection)
        MyBase.New()
        Dim Lists As New List(Of String) From {"All"}
        Dim dbCommand As New OleDbCommand("SELECT DISTINCT Source FROM tlWordList ORDER BY Source", dbConnection)
        Dim dbReader As OleDbDataReader = dbCommand.ExecuteReader
        While dbReader.Read
            If Not dbReader.IsDBNull(0) AndAlso dbReader.GetString(0) <> "" Then Lists.Add(dbReader.GetString(0))
        End While
        dbReader.Close()
        Dim lbLists As New Label With {.Text = "Entries to export:", .Bounds = New Rectangle(12, 15, 110, 20)}
        cbLists = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(125, 12, 163, 21), .DataSource = Lists}
        xbClear = New CheckBox With {.Text = "Remove exported entries from the list", .Bounds = New Rectangle(12, 45, 276, 20)}
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(122, 80, 80, 25)}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(208, 80, 80, 25)}
        Controls.AddRange(New Control() {lbLists, cbLists, xbClear, btnOK, btnCancel})
        AcceptButton = btnOK : CancelButton = btnCancel
        ClientSize = New Size(300, 117)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Export Thai-Lao word list"
    End Sub

End Class
