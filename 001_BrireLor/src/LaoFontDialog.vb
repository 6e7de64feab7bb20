''' <summary>
''' The Lao font list: each font of the reference database with its code, substitute and scale.
''' </summary>
Public Class LaoFontDialog
    Inherits System.Windows.Forms.Form

    Private dgFonts As DataGridView

    Public Sub New()
        MyBase.New()
        dgFonts = New DataGridView With {.Bounds = New Rectangle(12, 12, 476, 200), .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        dgFonts.Columns.Add("FontName", "Font")
        dgFonts.Columns.Add("CodeID", "Code")
        dgFonts.Columns.Add("Substitute", "Substitute")
        dgFonts.Columns.Add("Scale", "Scale")
        For Each F As FontEntry In AllFonts
            If F IsNot Nothing Then dgFonts.Rows.Add(F.FontName, F.CodeID, F.Substitute, F.Scale)
        Next
        Dim btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(408, 222, 80, 25)}
        Controls.AddRange(New Control() {dgFonts, btnClose})
        AcceptButton = btnClose : CancelButton = btnClose
        ClientSize = New Size(500, 258)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Lao Fonts"
    End Sub

End Class
