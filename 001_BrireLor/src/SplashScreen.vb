''' <summary>
''' The splash screen: at start it closes by itself after a few seconds; as About it stays until
''' OK is pressed.
''' </summary>
Public Class SplashScreen
    Inherits System.Windows.Forms.Form

    Private lbCaption As Label
    Private lbVersion As Label
    Private lbSupplier As Label
    Private WithEvents btnOK As Button
    Private WithEvents tmClose As Timer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        lbCaption = New Label With {.Text = MYCAPTION, .Font = New Font("Tahoma", 14, FontStyle.Bold), .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Bounds = New Rectangle(10, 20, 380, 40)}
        lbVersion = New Label With {.Text = "Version " & My.Application.Info.Version.ToString, .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Bounds = New Rectangle(10, 70, 380, 20)}
        lbSupplier = New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Bounds = New Rectangle(10, 100, 380, 20)}
        btnOK = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(160, 135, 80, 25)}
        tmClose = New Timer With {.Interval = 3000}
        Controls.AddRange(New Control() {lbCaption, lbVersion, lbSupplier, btnOK})
        AcceptButton = btnOK
        ClientSize = New Size(400, 175)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = MYCAPTION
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
