''' <summary>
''' Lets the user edit the license server URL, activation page and proxy kept in the License
''' settings, and reset the license. On load the boxes are filled from settings with built-in
''' defaults; the reset-server button only restores those defaults in the boxes, and nothing is
''' saved until OK. OK strips one trailing slash from the URL and makes the page start with one, so
''' GetActivationCode's ServerUrl &amp; ActivationPage join yields a single slash. A confirmed
''' license reset (default No) clears it for all users, refreshes the main menu and closes with
''' DialogResult.Retry.
''' </summary>
Public Class AdvancedActivationSettings

    Private Sub ResetLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetLicense.Click
        If MsgBox("If your license is reset, you must re-enter your license number and password, and activate your license again." & vbCrLf & vbCrLf & _
                  "Continue?", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2, "CyteNex for Windows Version 8") = vbNo Then Exit Sub
        Activation.ResetLicense(True)
        My.Forms.BrireLor.UpdateMenu()
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub AdvancedActivationSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbServerURL.Text = GetSetting("License", "ServerURL", "http://licenseserver.example", 2)
        tbActivationPage.Text = GetSetting("License", "ActivationPage", "/activate/keyrequest.php", 2)
        tbProxy.Text = GetSetting("License", "ProxyURL", "", 2)

    End Sub

    Private Sub ResetServerSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetServerSettings.Click
        tbServerURL.Text = "http://licenseserver.example"
        tbActivationPage.Text = "/activate/keyrequest.php"
        tbProxy.Text = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If tbServerURL.Text.EndsWith("/") Then tbServerURL.Text = tbServerURL.Text.Remove(tbServerURL.Text.Length - 1)
        If Not tbActivationPage.Text.StartsWith("/") Then tbActivationPage.Text = "/" & tbActivationPage.Text
        SaveSetting("License", "ServerURL", tbServerURL.Text, 2)
        SaveSetting("License", "ActivationPage", tbActivationPage.Text, 2)
        SaveSetting("License", "ProxyURL", tbProxy.Text, 2)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
