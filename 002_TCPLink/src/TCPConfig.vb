''' <summary>
''' A dialog for choosing the TCP port the link listens on. Loading shows the saved default port,
''' and the reset button puts back 55001. The check on the port box restores the saved port and
''' keeps focus when the value is out of range, and asks before accepting any port under 50000. OK
''' saves the port, stops the running listener, starts a new one on that port and closes the dialog.
''' </summary>
Public Class TCPConfig

    Private Sub TCPConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mtbPort.Text = FindDefaultTCPPort()
    End Sub

    Private Sub btnDfltPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDfltPort.Click
        mtbPort.Text = 55001
    End Sub

    Private Sub mtbPort_TypeValidationCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.TypeValidationEventArgs) Handles mtbPort.TypeValidationCompleted
        'Make sure port is in a reasonable range
        Dim port As Integer = 0
        Dim warnMsg As String = "Valid port numbers are 1025 to 65535. Numbers below 50000 are reserved and should not normally be used."
        Dim savedPort As Integer = FindDefaultTCPPort()
        Try
            ' Text that is not a number, or lies outside 0 to 65535, makes this throw; port then
            ' stays 0, so "70000" falls into the first branch below and is refused with the
            ' warning.
            port = Convert.ToUInt16(mtbPort.Text)
        Catch
            mtbPort.Text = savedPort
        End Try
        If port < 1025 Then
            MsgBox(warnMsg, MsgBoxStyle.Information)
            mtbPort.Text = savedPort
            ' Cancelling keeps focus in the box until an accepted port is typed.
            e.Cancel = True
        ElseIf port < 50000 Then
            If MsgBox(warnMsg & vbNewLine & "Continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                mtbPort.Text = savedPort
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's MaskedTextBox never raises TypeValidationCompleted, so there leaving the box runs the
    ''' same check.
    ''' </summary>
    Private Sub mtbPort_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbPort.Validating
        ' On any runtime other than Mono this returns at once, so the check is not run twice.
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        ' The handler reads only the box text and sets Cancel, so these placeholder arguments are
        ' enough, and their Cancel is copied back to block leaving the box.
        Dim args As New TypeValidationEventArgs(mtbPort.ValidatingType, True, Nothing, "")
        mtbPort_TypeValidationCompleted(sender, args)
        e.Cancel = args.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim p As Integer
        Try
            ' This parses the box again, because the dialog can be confirmed without the box being
            ' checked first.
            p = Convert.ToUInt16(mtbPort.Text)
        Catch
            MsgBox("Invalid port!", MsgBoxStyle.Critical)
            Return
        End Try
        SaveDefaultTCPPort(p)
        CloseTCPListener()
        StartTCPListener(p)
        Close()
    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        InstallInDesignScript(True)
    End Sub

End Class
