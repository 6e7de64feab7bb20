Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text

Module Activation
    Friend Declare Function CheckPassword Lib "LaoKey8.dll" Alias "CheckPassword" (ByVal License As UInteger, ByVal Password As UInteger, ByVal Username As String) As Boolean
    Friend Declare Function DllUserKey Lib "LaoKey8.dll" Alias "UserKey" (ByVal License As UInteger, _
    ByVal UserKey As String, ByVal cbBuf As UInteger) As Boolean

    ''' <summary>
    ''' InternetGetConnectedState is the Windows WinINet call: it returns False with no connection
    ''' and sets flags, of which AutoActivate tests &amp;H4 (connection through a proxy) and
    ''' &amp;H20 (offline mode).
    ''' </summary>
    Friend Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Boolean

    ''' <summary>
    ''' Hands the activation code to the licence validator.
    ''' </summary>
    Friend Sub UpdateLicense(ByVal sCode As String)
        License.FromKey(sCode)
    End Sub

    ''' <summary>
    ''' The activation code, number and user key are blanked first, and only then, with AllUsers, is
    ''' CopyActivationCodeToHKLM run with warnings on, so the helper runs after the current user's
    ''' values are cleared.
    ''' </summary>
    Public Sub ResetLicense(ByVal AllUsers As Boolean)
        'reset user license
        SaveSetting("License", "ActivationCode", "", 2)
        SaveSetting("License", "Number", "", 2)
        SaveSetting("License", "UserKey", "", 2)

        If AllUsers Then CopyActivationCodeToHKLM(True)
    End Sub

    Public Function CopyActivationCodeToHKLM(Optional ByVal bWarn As Boolean = True) As Boolean
        'Retrieve the license setting from HKCU and ask an elevated process to write it in HKLM
        Dim cmd As String
        Dim P As Process
        Dim ExitCode As Integer
        Try
            ' The helper's path is made by swapping the executable name inside this program's own
            ' path, so it must sit beside BrireLor.exe; a failed start is caught and returns
            ' False.
            cmd = Application.ExecutablePath.Replace("BrireLor.exe", "SaveActivationCode.exe")
            P = Process.Start(cmd)
        Catch
            If bWarn Then MsgBox("Unable to save license activation - reinstall CyteNex 8 (component missing).", vbCritical, "CyteNex for Windows Version 8")
            Return False
        End Try
        ' Blocks until the helper exits; any nonzero code counts as failure, e.g. exit code 5
        ' warns (if bWarn) and returns False, while 0 returns True.
        P.WaitForExit()
        ExitCode = P.ExitCode
        If ExitCode Then
            If bWarn Then MsgBox("Unable to save license activation (error " & ExitCode.ToString & vbCrLf & "Try starting BrireLor with with Administrator privileges.", vbExclamation, "CyteNex for Windows Version 8")
        End If

        Return ExitCode = 0
    End Function

    Function GetMyIP() As IPAddress
        Using client As New WebClient()
            Return IPAddress.Parse(System.Text.Encoding.ASCII.GetString(client.DownloadData("http://whatismyip.com/automation/n09230945.asp")))
        End Using
    End Function

    ''' <summary>
    ''' Reads pName from the [BrireLor] section of License.txt through the ANSI API into a 255-space
    ''' buffer; the API returns the count of characters copied, so Left drops the unused padding,
    ''' and a missing key or file yields "" from the empty default.
    ''' </summary>
    Private Function GetINI(ByVal pName) As String

        Dim sFile As String = CommonDataPath() & "\License.txt"
        Dim sReturn As String = Space$(255)
        Dim lSize As Integer = Len(sReturn)

        Dim lRet = GetPrivateProfileString("BrireLor", pName, "", sReturn, lSize, sFile)

        If lRet > 0 Then
            GetINI = Left(sReturn, lRet)
        Else
            GetINI = ""
        End If
    End Function

    Private Declare Function GetPrivateProfileString Lib "kernel32" _
       Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
       ByVal lpKeyName As String, ByVal lpDefault As String, _
       ByVal lpReturnedString As String, ByVal nSize As Integer, _
       ByVal lpFileName As String) As Integer

    Public Function AutoActivate(ByVal nTest As Integer) As Boolean

        'Check that the necessary web activation information is present
        'Get activation code from server if connection is possible
        'Save the license information in user settings

        Dim sCode As String
        Dim iType As Integer
        Dim iSeat As Integer
        Dim nNumber As Integer
        Dim nSeats As Integer
        Dim nISPFlags As Int32
        Dim bCopied As Boolean

        Dim sLicense As String = GetINI("License")
        Dim sPassword As String = GetINI("Password")
        Dim sUser As String = GetINI("User")
        Dim sProxy As String
        Dim sServerURL As String
        Dim sUserKey As String

        'Check if internet connection is open
        nISPFlags = 0
        sProxy = ""

        Dim bProxy As Boolean = False

        Dim nPassword As UInt32
        Dim nLicense As UInt32

        ' A non-numeric license or password makes the conversion throw and returns False; dashes
        ' are stripped first, so a password "12-345" becomes 12345, and only license numbers 10000
        ' to 65000 inclusive get past the next check.
        Try
            nLicense = Convert.ToUInt32(sLicense)
            nPassword = Convert.ToUInt32(sPassword.Replace("-", ""))
        Catch
            'If the license is fake
            Return False
        End Try

        'Check the short password
        If nLicense < 10000 Or nLicense > 65000 Then Return False

        If Not CheckPassword(nLicense, nPassword, sUser) Then Return False

        'Test if license is already activated

        sUserKey = Space(32)
        ' DllUserKey fills a 32-space buffer, told it may use 30 characters, and only the first 17
        ' are kept; that 17-character key is both posted to the server and saved per user.
        If Not DllUserKey(nLicense, sUserKey, 30) Then Return False
        sUserKey = sUserKey.Substring(0, 17)

        ' nTest strictly between 10000 and 65000 marks an existing license: Yes resets it for all
        ' users and activation continues, while No deletes License.txt, so later GetINI calls
        ' return "" and AutoActivate fails at the conversion.
        If nTest > 10000 And nTest < 65000 Then
            'This is due to renewing an existing license
            If MsgBox("A license activation command file has been identified, but this copy of CyteNex 8 is already licensed.  Do you want to replace the existing license?", vbQuestion + vbYesNo + vbDefaultButton2, "CyteNex 8 Licensing") = vbYes Then
                ResetLicense(True)
            Else
                Kill(CommonDataPath() & "\License.txt")
                Return False
            End If
        End If

        ' No connection or the offline flag aborts; the proxy flag only reads ProxyServer into
        ' sProxy.
        If Not InternetGetConnectedState(nISPFlags, 0) Then Return False
        If (nISPFlags And &H4) <> 0 Then
            sProxy = GetINI("ProxyServer")
            If sProxy <> "" Then bProxy = True
        End If
        If (nISPFlags And &H20) <> 0 Then
            Return False
        End If
        ' The server URL comes from License.txt, falling back to the built-in default, and is
        ' probed silently before anything is posted.
        sServerURL = GetINI("ServerURL")
        If sServerURL = "" Then sServerURL = "http://licenseserver.example"

        If Not CyteNexConnection(sServerURL, False) Then Return False

        'Ask the server for an activation code

        sCode = GetActivationCode(sServerURL, sUserKey, sUser, False)
        ' A reply shorter than 17 characters fails, which includes the "" GetActivationCode
        ' returns for a non-OK status.
        If sCode.Length < 17 Then
            Return False
        End If

        ' The decoded code must give a non-negative seat and the same number as License.txt, so a
        ' code issued for another license is rejected.
        iSeat = LicenseFromKey(sCode, nNumber, iType, nSeats)
        If nNumber <> nLicense Or iSeat < 0 Then
            Return False
        End If


        'Save the activation code for the current user
        SaveSetting("License", "Number", nLicense.ToString, 2)
        SaveSetting("License", "UserKey", sUserKey, 2)
        SaveSetting("License", "ActivationCode", sCode, 2)

        'Save the activation code for all users in HKLM
        bCopied = CopyActivationCodeToHKLM(False)

        'Remove the original password
        If bCopied Then
            RemoveSetting("License", "Password", 2)
            'Remove the license file
            Kill(CommonDataPath() & "\License.txt")
        End If

        ' License state and the main form's menu are refreshed whether or not the copy succeeded.
        UpdateLicense(sCode)
        My.Forms.BrireLor.UpdateMenu()
        Return bCopied

    End Function

    ''' <summary>
    ''' A malformed URL warns (if bWarn) and returns False; any response counts as reachable, while
    ''' exceptions, including the WebException GetResponse throws for HTTP error statuses, give
    ''' False.
    ''' </summary>
    Friend Function CyteNexConnection(ByVal URL As String, Optional ByVal bWarn As Boolean = True) As Boolean
        'Tests the connection to the server at URL
        Dim MyURI As Uri = Nothing
        Dim Request As WebRequest
        Dim Response As WebResponse

        'Determine if the URI is valid
        Try
            MyURI = New Uri(URL)
        Catch e As System.UriFormatException
            If bWarn Then MsgBox("The License server URL in Advanced Activation Settings is invalid.  It must start with http:// and be a valid server URL.", vbCritical, "CyteNex for Windows Version 8")
            Return False
        End Try

        Request = System.Net.WebRequest.Create(MyURI)
        Try
            Response = Request.GetResponse()
            Response.Close()
            Request = Nothing
            Return True
        Catch e As Exception
            Request = Nothing
            Return False
        End Try

    End Function


    Friend Function GetActivationCode(ByVal ServerUrl As String, ByVal sUserKey As String, ByVal sUser As String, Optional ByVal bWarn As Boolean = True) As String

        Dim ActivationPage As String

        ' The page comes from the settings saved by AdvancedActivationSettings and is appended
        ' directly to ServerUrl, relying on that form's slash rules.
        ActivationPage = GetSetting("License", "ActivationPage", "/activate/keyrequest.php", 2)

        Dim sPostData As String
        Dim PostDataBytes() As Byte
        Dim PostStream As IO.Stream
        Dim Request As WebRequest = System.Net.WebRequest.Create(ServerUrl & ActivationPage)
        Request.Method = "POST"
        Dim V8Version As String = My.Application.Info.Version.ToString()
        sPostData = sUserKey & "#" & sUser & "#" & V8Version

        PostDataBytes = System.Text.Encoding.UTF8.GetBytes(sPostData)
        Request.ContentType = "text/plain"
        Request.ContentLength = PostDataBytes.Length
        Request.Headers.Add("Cache-Control: no-cache")
        PostStream = Request.GetRequestStream()
        PostStream.Write(PostDataBytes, 0, PostDataBytes.Length)
        PostStream.Close()

        Dim V8Response As WebResponse
        V8Response = Request.GetResponse()
        If Err.Number Then
            If bWarn Then MsgBox(Err.Description, vbExclamation, "CyteNex for Windows Version 8")
            V8Response.Close()
            Return ""
        End If
        Dim StatusDescription As String = CType(V8Response, HttpWebResponse).StatusDescription
        Dim ResponseReader As StreamReader
        Dim sReturn As String = ""
        ' The body is read only when the status description is exactly "OK"; any other status
        ' returns "", which AutoActivate rejects through its length check.
        If StatusDescription = "OK" Then
            PostStream = V8Response.GetResponseStream()
            ResponseReader = New StreamReader(PostStream)
            sReturn = ResponseReader.ReadToEnd()
            ResponseReader.Close()
            PostStream.Close()
        End If
        V8Response.Close()
        Return sReturn

    End Function

End Module
