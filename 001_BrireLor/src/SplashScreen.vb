''' <summary>
''' The splash screen: at start it closes by itself after a few seconds; as About it stays until
''' OK is pressed.
''' </summary>
Public Class SplashScreen

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lbVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Public Overloads Function ShowDialog(ByVal bAbout As Boolean) As DialogResult
        If Info IsNot Nothing AndAlso Info.Visible Then lbSupplier.Text = "Supplied by " & Info.Name Else lbSupplier.Text = ""
        btnOK.Visible = bAbout
        tmClose.Enabled = Not bAbout
        Return ShowDialog()
    End Function

    Private Sub tmClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmClose.Tick
        tmClose.Enabled = False
        Close()
    End Sub

End Class
