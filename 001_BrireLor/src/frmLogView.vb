''' <summary>
''' Loads the log file named by Initialization.LogFile into a text box when the form opens, and the
''' clear button empties the box and sends that file to the recycle bin; file errors in both are
''' silently ignored.
''' </summary>
Public Class frmLogView

    Private Sub frmLogView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lbFilePath.Text = "Log file path: " & Initialization.LogFile
        Try
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(Initialization.LogFile)
            tbLog.Text = sr.ReadToEnd
            ' Puts the caret at the start with nothing selected, so the log opens at its top.
            tbLog.SelectionStart = 0
            tbLog.SelectionLength = 0
            sr.Close()
            sr.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        tbLog.Clear()
        Try
            ' The box is already cleared even if this delete fails or the user cancels a shell
            ' dialog.
            My.Computer.FileSystem.DeleteFile(Initialization.LogFile, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)
        Catch ex As Exception
        End Try
    End Sub

End Class
