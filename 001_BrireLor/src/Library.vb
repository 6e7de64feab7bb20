Module Library


#Region "ForceInFront"

    ''' <summary>
    ''' SW_SHOWNORMAL restores a minimized or maximized window to its normal size and position.
    ''' </summary>
    Private Const SW_SHOWNORMAL = 1

    Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr

    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hWnd As IntPtr, Optional ByRef processId As Integer = 0) As Integer

    Private Declare Function GetCurrentThreadId Lib "kernel32.dll" () As Integer

    Private Declare Function AttachThreadInput Lib "user32.dll" (ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Integer) As Integer

    Private Declare Function BringWindowToTop Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    Public Sub ForceInFront(ByVal hWnd As IntPtr)

        Dim myReturn As Boolean

        '----------------------------------------------------------------------------------------------------------------------------
        ' objective here is to first get the interface thread to the foreground
        ' thus blocking switch between main working app and scripts
        ' but if scripts are run from a batch routine, we want to let the batch finish first
        ' before hogging the foreground.

        ' idea for acquiring focus is to pretend to be the foreground thread
        ' (actually we're just illegally attaching to the foreground thread's message queue)
        ' which enables the SetForegroundWindow method to work
        ' then just detach again after job done

        ' ref: Microsoft Knowledge Base Article - 306216
        ' "Forcing Focus Back Onto a Visual Basic .NET Form"

        'On Win 7 and later, the method can fail
        ' because app focus gets switched to main app when launched
        ' Work-around is to bring the C# dummy main form into the foreground repeatedly after the message has been sent
        ' Otherwise the SetForeGroundWindow method doesn't work

        ' References just above ForceInFront([FormReference]) in 
        ' http://msdn.microsoft.com/en-us/library/windows/desktop/ms633539(v=vs.85).aspx

        '----------------------------------------------------------------------------------------------------------------------------

        ' Clumsy duplicate code, but with silly old approach of detach, try, reattach needed for Windows 7 behavior


        Dim iForegroundID As Integer
        Dim iCurrentID As Integer
        Dim hCurrentWnd As IntPtr
        Dim processId As Integer = 0

        hCurrentWnd = GetForegroundWindow
        iForegroundID = GetWindowThreadProcessId(hCurrentWnd, processId)
        iCurrentID = GetCurrentThreadId()

        ' Windows only lets a thread take the foreground if it shares input with the current
        ' foreground thread, so the two input queues are joined first.
        If iForegroundID <> iCurrentID Then
            ' Any nonzero value for fAttach attaches the queues; 0 detaches them again.
            AttachThreadInput(iForegroundID, iCurrentID, -1)
            myReturn = BringWindowToTop(hWnd)
            ShowWindow(hWnd, SW_SHOWNORMAL)
            ' The queues are detached straight away, so the two threads do not keep sharing input
            ' state.
            AttachThreadInput(iForegroundID, iCurrentID, 0)
        Else
            ' The calling thread already owns the foreground, so no attach is needed.
            myReturn = BringWindowToTop(hWnd)
            ShowWindow(hWnd, SW_SHOWNORMAL)
        End If

    End Sub


#End Region


End Module
