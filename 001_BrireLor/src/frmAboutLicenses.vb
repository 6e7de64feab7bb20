''' <summary>
''' Shows the Licensing.htm page from the executable's folder in a browser control, and disposes the
''' form when it closes.
''' </summary>
Public Class frmAboutLicenses

    Private Sub frmAboutLicenses_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmAboutLicenses_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            wbLicense.Navigate(My.Application.Info.DirectoryPath & "\Licensing.htm")
        Catch
            ' Any navigation error is swallowed, so a failed load does not stop the form from
            ' opening.
            Exit Sub
        End Try

    End Sub
End Class
