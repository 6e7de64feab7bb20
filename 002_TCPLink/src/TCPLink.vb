' The hidden main form that owns the link's tray icon and its listener. When it loads without a
' licence it shows an error and closes. Otherwise it installs the script, searches for a free port
' starting from the saved one, saves that port, starts the listener and hides itself. The tray
' icon and the exit item both ask before closing. Every close stops the listener and disposes of
' the icon.
Imports System.ComponentModel

Public Class TCPLink

    Private Sub TCPLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Licensed() Then
            MsgBox("CyteNex 8 Gold Edition must be running to use this application!", MsgBoxStyle.Critical, "CyteNex 8 TCP Link for InDesign")
            ' Close is queued through BeginInvoke, so it runs after Load has returned.
            BeginInvoke(New MethodInvoker(AddressOf Close))
        Else
            InstallInDesignScript(False)
            Dim defaultPort As Integer = FindDefaultTCPPort()
            ' The search starts at the saved port, so a port that is still free is reused.
            Dim startPort As Integer = FindAvailableServerPort(defaultPort)
            ' No free port (0) is not saved, so the next start searches again.
            If startPort > 0 Then SaveDefaultTCPPort(startPort)
            If startPort > 0 Then
                StartTCPListener(startPort)
                Me.Hide()
            Else
                ' With no port found, the form closes without starting a listener.
                BeginInvoke(New MethodInvoker(AddressOf Close))
            End If
        End If
    End Sub

    Private Sub TCPLink_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Every close path stops the listener, including the unlicensed one, and removes the
        ' tray icon (under Mono an icon left to its finalizer can hang the exit).
        CloseTCPListener()
        TCPIcon.Dispose()
    End Sub

    Private Sub TCPIcon_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCPIcon.DoubleClick
        ConfirmClose()
    End Sub

    Private Sub ConfirmClose()
        Dim msg As String = "If you exit, you will no longer be able" & vbNewLine & _
                            "to use the Lao Add-In for InDesign." & vbNewLine & vbNewLine & _
                            "Close link anyway?"
        Dim ttl As String = "CyteNex 8 TCP Link"
        ' Any answer other than Yes leaves the link running in the tray.
        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, ttl) = MsgBoxResult.Yes Then Close()
    End Sub

    Private Sub ExitItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitItem.Click
        ConfirmClose()
    End Sub

    Private Sub ConfigItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigItem.Click
        ' The dialog is modal; its OK button restarts the listener on the port chosen there.
        My.Forms.TCPConfig.ShowDialog()
    End Sub

End Class
