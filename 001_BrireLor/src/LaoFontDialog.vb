''' <summary>
''' The Lao font list: each font of the reference database with its code, substitute and scale.
''' </summary>
Public Class LaoFontDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        For Each F As FontEntry In AllFonts
            If F IsNot Nothing Then dgFonts.Rows.Add(F.FontName, F.CodeID, F.Substitute, F.Scale)
        Next
    End Sub

End Class
