Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs on normal shutdown, and the unhandled-exception handler below also ends by calling
        ''' Terminate on the BrireLor form's default instance.
        ''' </summary>
        Private Sub MyApplication_Shutdown(sender As Object, e As System.EventArgs) Handles Me.Shutdown
            My.Forms.BrireLor.Terminate()

        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' Shows the exception's full ToString text, including its type, message and stack
            ' trace, before terminating.
            MsgBox("Unexpected termination" & vbCrLf + vbCrLf + e.Exception.ToString)
            My.Forms.BrireLor.Terminate()
        End Sub
    End Class
End Namespace
