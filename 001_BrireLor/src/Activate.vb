Option Explicit On
Public Class Activate
    Private ConnectionStateString As String

    'InternetGetConnectedState parameter
    Private Enum InetConnState
        ''' <summary>
        ''' Bit flags tested against the State value that InternetGetConnectedState fills in;
        ''' several can be set at once, so each one is tested with And rather than by equality.
        ''' </summary>
        modem = 1
        lan = 2
        proxy = 4
        ras = 16
        offline = 32
        configured = 64
    End Enum

    ''' <summary>
    ''' Set in Load to the key UserKey returns for license 0, which UserKey maps to license 8.
    ''' </summary>
    Private TrialUserKey As String = ""
    Private ActivationCode As String = ""
    ''' <summary>
    ''' Drives the two-click flow of btnActivate: False means the next click only validates input,
    ''' True means it performs the activation. Any edit or change of mode sets it back to False.
    ''' </summary>
    Private InputValid As Boolean = False
    ''' <summary>
    ''' License, Options and Seat are filled by LicenseFromKey in Load; License then chooses which
    ''' user key Load shows.
    ''' </summary>
    Private License As Integer = 0
    Private Options As Integer = 0
    Private Seat As Integer = 0


    ''' <summary>
    ''' Restores the form from stored settings: a stored activation code is decoded and shown,
    ''' otherwise a stored license number is used. Then GetTrial limits the modes on offer. Setting
    ''' tbNumber.Text or a radio button here raises InputChanged or ActivationModeChanged, so Load
    ''' sets the button state last.
    ''' </summary>
    Private Sub Activate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Value As Integer

        TrialUserKey = UserKey(0)

        'Get any activation code recorded in registry
        ActivationCode = GetSetting("License", "ActivationCode", "", 1)

        If ActivationCode = "" Then       '...if not in ProgramData, try HKLM
            ActivationCode = GetSetting("License", "ActivationCode", "", 2)
        End If

        If ActivationCode <> "" Then  'If found, validate it
            ' LicenseFromKey's return value chooses the branch: 0 is a full license, a positive
            ' value is a trial (DisplayLicense shows it as days left), -2 is an expired trial, and
            ' anything else is rejected.
            Value = LicenseFromKey(ActivationCode, License, Options, Seat)
            ' Any number below 10000 is treated as no license, so a trial code leaves License at 0
            ' and UserKey later falls back to the license 8 key.
            If License < 10000 Then     'Invalid license number, change to trial
                License = 0
            End If

            If Value = 0 Then           'License activated
                tbNumber.Text = License.ToString
            ElseIf Value > 0 Then       'Trial activated
                tbNumber.Text = ""

            ElseIf Value = -2 Then      'Valid code but trial period expired
                lbWarning.Text = "Trial license expired"
            Else                        'Invalid activation code
                ' ClearInput selects the trial mode and empties the code box; clearing
                ' ActivationCode too sends the rest of Load down the "Next" path.
                ClearInput()            'Tidy up and start again
                License = 0
                ActivationCode = ""
            End If

            If ActivationCode <> "" Then
                rbEnterNumber.Checked = True
            End If

            If License > 0 Then
                rbTrial.Enabled = False
            End If

            tbActivationCode.Text = ActivationCode

        Else
            Try     'Get license number stored in HKLM
                ' With no stored number, GetSetting gives "" and Convert.ToInt32("") throws, so
                ' License ends at 0.
                License = Convert.ToInt32(GetSetting("License", "Number", "", 2))
            Catch
                License = 0
            End Try

            If License > 10000 Then
                tbNumber.Text = License.ToString
            Else
                License = 0
            End If
        End If

        ' When License is 0 this shows the license 8 key, by the rule in UserKey.
        tbUserKey.Text = UserKey(License)
        tbUser.Text = GetSetting("License", "User", "", 2)        'Get the user name stored in the registry

        ' When GetTrial is True only the trial mode can be chosen; both entry modes are disabled.
        If GetTrial Then        'If we came here because license number is required
            rbTrial.Enabled = True
            rbEnterNumber.Enabled = False
            rbEnterCode.Enabled = False
        Else
            rbEnterNumber.Enabled = True
            rbEnterCode.Enabled = True
        End If

        btnActivate.Enabled = True

        ' A code still held here has already been decoded, so Activate is disabled. Editing an
        ' input raises InputChanged, which enables it again as "Next".
        If ActivationCode <> "" Then        'If valid code recorded, give user the opportunity to re-use it
            btnActivate.Text = "Activate"
            btnActivate.Enabled = False
            btnClose.Text = "Close"
            lbWarning.Visible = False
            DisplayLicense(ActivationCode)
        Else
            btnActivate.Text = "Next"
        End If
    End Sub

    ''' <summary>
    ''' First click: CheckInput validates the input and the button becomes "Activate". Second click:
    ''' the activation runs, by entered code, direct server request, or a written instruction file.
    ''' </summary>
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Dim State As Integer = 0

        If Not InputValid Then          'If first click, check user input
            InputValid = CheckInput()
            If InputValid Then
                btnActivate.Text = "Activate"
            Else
                btnActivate.Text = "Next"
            End If

            ' In enter-code mode a successful check does not exit here, but the Else branch does
            ' not run either. The code is only saved on the next click.
            If Not rbEnterCode.Checked Then     'If not changed to use new activation code, allow next step
                grpMethod.Enabled = InputValid
                Exit Sub
            End If
        Else

            ' The code is read from the box again at this point, and ValidateAndSaveActivationCode
            ' decodes it afresh. So an edit made after the first click (which only hides the
            ' warning) is still checked.
            If rbEnterCode.Checked Then
                ActivationCode = tbActivationCode.Text
                TopMost = False
                ValidateAndSaveActivationCode()
                Exit Sub
            End If

            'Reset license activation info
            tbActivationCode.Text = ""
            ' The old code is removed from storage before a new one is requested. If the request
            ' then fails, nothing is stored until a later activation succeeds.
            lbActivated.Visible = False
            SaveSetting("License", "ActivationCode", "", 2)    'Remove old activation code

            If rbDirect.Checked Then        'Direct activation - Connect to activation server and get activation code
                ' State is filled with InetConnState flags even when a connection exists. The
                ' three checks then reject a connection that has no link, a proxy with no proxy
                ' setting stored, or offline mode.
                If Not InternetGetConnectedState(State, 0) Then
                    lbWarning.Text = "No internet connection.  Connect to internet and try again, or use indirect activation."
                    lbWarning.Visible = True
                    Exit Sub
                End If

                If (State And InetConnState.proxy) <> 0 AndAlso GetSetting("License", "Proxy", "", 2) = "" Then
                    lbWarning.Text = "Your internet connection uses a proxy server.  Use the 'Options...' menu to enter the proxy server settings, then try again, or use indirect activation."
                    lbWarning.Visible = True
                    Exit Sub
                End If

                If (State And InetConnState.offline) <> 0 Then
                    lbWarning.Text = "Your internet connection appears to be offline.  Connect to internet and try again, or use indirect activation."
                    lbWarning.Visible = True
                    Exit Sub
                End If

                ' A stored ServerURL setting takes the place of the default address.
                Dim URL As String = GetSetting("License", "ServerURL", "http://licensing.example", 2)
                If Not CyteNexConnection(URL, True) Then
                    lbWarning.Text = "Unable to connect to the CyteNex for Windows License Activation server.  Try again later, or use indirect activation."
                    lbWarning.Visible = True
                    Exit Sub
                End If

                ActivationCode = GetActivationCode(URL, tbUserKey.Text, tbUser.Text, True)

                ' Codes shorter than 17 characters are rejected before LicenseFromKey sees them,
                ' so an empty reply stops here.
                If ActivationCode.Length < 17 Then
                    lbWarning.Text = "Invalid activation code received from license server.  Try again later, or use indirect activation"
                    lbWarning.Visible = True
                    Exit Sub
                End If
                TopMost = False
                ValidateAndSaveActivationCode()

            Else

                ' Only indirect mode adds the browser instructions. Any other mode writes just the
                ' closing lines about entering the received code.
                Dim Message As String = "", FileName As String, Path As String

                If rbIndirect.Checked Then  'Indirect activation - Use browser to get activation code on another machine
                    Message = "CyteNex 8 Indirect License Activation" & vbCrLf & vbCrLf & _
                       "Using any computer connected to the internet," & vbCrLf & _
                       "enter the URL http://licensing.example/activate/ into any web-browser." & vbCrLf & vbCrLf & _
                       "Then enter your User Key (" & tbUserKey.Text & ") and User Name (" & tbUser.Text & ")" & vbCrLf & _
                       "where indicated, and click on Submit User Activation Request." & vbCrLf & vbCrLf & _
                       "If the activation is accepted, your Activation Code will then be displayed by the browser." & vbCrLf & vbCrLf
                End If

                Message &= "Start CyteNex 8 again on this computer and select Enter Activation Code," & vbCrLf & _
                       "and enter the code you have received to complete license activation." & vbCrLf & vbCrLf & _
                       "CyteNex for Windows"

                ' StreamWriter creates or overwrites the file but not the BrireLor folder, which
                ' must already exist. Process.Start then opens the file with whatever program is
                ' associated with .txt files.
                Path = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BrireLor\"
                FileName = "BrireLorUserKey.txt"
                '...write the user key to file in ProgramData\BrireLor
                Using Writer As New System.IO.StreamWriter(Path & FileName)
                    Writer.Write(Message)
                End Using
                '...and open the file to display its contents
                System.Diagnostics.Process.Start(Path & FileName)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows the state of a code without storing anything. Its own parameter and locals hide the
    ''' form's fields of the same names, so License, Options and Seat on the form stay unchanged.
    ''' </summary>
    Private Sub DisplayLicense(ByVal ActivationCode As String)
        Dim LicenseValue As Integer, License As Integer, Options As Integer, Seat As Integer

        LicenseValue = LicenseFromKey(ActivationCode, License, Options, Seat)
        lbActivated.Visible = False
        lbWarning.Visible = False

        Select Case LicenseValue

            Case 0          'Valid license
                lbActivated.Text = "License " & License.ToString & " (seat " & Seat.ToString & ") activated."
                rbEnterNumber.Checked = True
                rbTrial.Enabled = False
                lbActivated.Visible = True
            ' A positive value is shown as the number of trial days left, e.g. 12 gives "Trial
            ' license activated (12 days left)."
            Case Is > 0     'Valid trial
                lbActivated.Text = "Trial license activated (" & LicenseValue.ToString & " days left)."
                lbActivated.Visible = True

            Case -2         'Trial expired
                lbActivated.Text = "Trial period expired."
                lbActivated.Visible = True

            Case Else       'Activation code error
                lbWarning.Text = "Activation code error (" & LicenseValue.ToString & ").  Please reset license and re-activate"
                lbWarning.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Decodes the ActivationCode field. Only a full license or a trial (value 0 or more) is
    ''' stored, and the stored number is kept in step with the matching user key. The locals hide
    ''' the form's License, Options and Seat fields.
    ''' </summary>
    Private Sub ValidateAndSaveActivationCode()
        Dim LicenseValue As Integer, License As Integer, Options As Integer, Seat As Integer

        LicenseValue = LicenseFromKey(ActivationCode, License, Options, Seat)
        If License < 10000 Then
            License = 0
        End If

        If LicenseValue >= 0 Then
            If License > 0 Then
                tbNumber.Text = License.ToString
            Else
                tbNumber.Text = ""
            End If
            ' Setting tbNumber.Text raises InputChanged, which clears lbActivated.Text and resets
            ' the button. DisplayLicense and the lines after it run later, so they set both again.
            SaveSetting("License", "Number", tbNumber.Text, 2)
            tbUserKey.Text = UserKey(License)
            SaveSetting("License", "UserKey", tbUserKey.Text, 2)
            tbActivationCode.Text = ActivationCode
            SaveSetting("License", "ActivationCode", tbActivationCode.Text, 2)

            ' The success display, disabling Activate and removing the stored password happen only
            ' when the copy succeeds. UpdateLicense and the menu update below run either way.
            If CopyActivationCodeToHKLM(True) Then       'If we were able to store the result permanently
                DisplayLicense(ActivationCode)

                lbActivated.Visible = True
                btnActivate.Enabled = False
                btnClose.Text = "Close"
                RemoveSetting("License", "Password", 2)
            End If

            UpdateLicense(ActivationCode)
            BrireLor.UpdateMenu()
            ' Checking this radio button raises ActivationModeChanged, which clears InputValid and
            ' disables grpMethod.
            rbEnterNumber.Checked = True
            If License > 0 Then
                rbTrial.Enabled = False
            End If
        Else

            Select Case LicenseValue

                Case -2         'Trial expired
                    lbWarning.Text = "Trial period expired. Please purchase a license to continue using CyteNex 8."
                    lbActivated.Visible = False
                    lbWarning.Visible = True

                Case -6         'Invalid trial activation code
                    lbWarning.Text = "That license is not valid for CyteNex 8. Only CyteNex 8 licenses can be activated."
                    lbActivated.Visible = False
                    lbWarning.Visible = True

                Case Else       'Other activation code error
                    lbWarning.Text = "Invalid license (error " & LicenseValue.ToString & ")"
                    lbActivated.Visible = False
                    lbWarning.Visible = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the one being set, so one switch
    ''' runs this twice. The result only depends on which button is checked at the end.
    ''' </summary>
    Private Sub ActivationModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTrial.CheckedChanged, rbEnterNumber.CheckedChanged, rbEnterCode.CheckedChanged

        If rbEnterNumber.Checked Then
            pLicense.Enabled = True
            tbUserKey.Enabled = False
            pKeys.Enabled = False
        ElseIf rbEnterCode.Checked Then
            pLicense.Enabled = False
            pKeys.Enabled = True
            tbActivationCode.Enabled = True
        Else
            pLicense.Enabled = False
            pKeys.Enabled = False
        End If

        lbWarning.Visible = False
        InputValid = False

        ' Only a change made while a mode button has focus, as when the user clicks it, resets the
        ' Activate button. Changes made in code while focus is elsewhere leave the button as it
        ' was.
        If (rbTrial.Focused Or rbEnterNumber.Focused Or rbEnterCode.Focused) Then
            btnActivate.Text = "Next"
            btnActivate.Enabled = True
        End If
        grpMethod.Enabled = False
    End Sub

    ''' <summary>
    ''' Any edit cancels an earlier validation, so the next click of btnActivate checks the input
    ''' again.
    ''' </summary>
    Private Sub InputChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNumber.TextChanged, tbUser.TextChanged, tbPassword.TextChanged

        lbActivated.Text = ""
        lbWarning.Visible = False
        InputValid = False
        btnActivate.Text = "Next"
        btnActivate.Enabled = True
        grpMethod.Enabled = False

    End Sub

    Private Sub ActivationCodeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbActivationCode.TextChanged
        lbWarning.Visible = False
    End Sub


    ''' <summary>
    ''' Validates the input for the selected mode. On success it normalises the license number and
    ''' stores the user key and number; outside enter-code mode it also stores the password and user
    ''' name. On failure it shows a mode-specific warning. Setting tbNumber.Text raises
    ''' InputChanged, but btnActivate_Click assigns InputValid only after this function returns, so
    ''' that reset is overwritten.
    ''' </summary>
    Private Function CheckInput() As Boolean
        Dim Number As Integer = 0, Value As Integer, Password As UInteger
        Dim Uname As String = Trim(tbUser.Text)
        Dim Options As UInteger, Seat As UInteger

        CheckInput = True

        If rbTrial.Checked Then
            ' Trial mode needs only a trimmed name of at least 3 characters; "Al" fails and "Ann"
            ' passes.
            CheckInput = Uname.Length > 2           'check for minimum 3 characters

        ElseIf rbEnterCode.Checked Then

            ' Number receives the license decoded from the code, so the saving steps below work in
            ' enter-code mode as well.
            Value = LicenseFromKey(tbActivationCode.Text, Number, Options, Seat)

            CheckInput = Value >= 0             ' true returned if valid
        Else
            If Trim(tbNumber.Text).Length > 0 Then
                Try
                    ' Text that is not a number, or is negative, makes the conversion throw, and
                    ' the Catch fails the check.
                    Number = Convert.ToUInt32(tbNumber.Text)
                Catch          'conversion error
                    CheckInput = False
                End Try
            Else
                CheckInput = False
            End If

            If Trim(tbPassword.Text).Length > 0 Then
                Try
                    ' Dashes are removed first, so "1234-5678" converts as 12345678.
                    Password = Convert.ToUInt32(tbPassword.Text.Replace("-", ""))
                Catch ex As Exception          'conversion error
                    CheckInput = False
                End Try
            Else
                CheckInput = False
            End If

            If Uname.Length < 3 Then
                CheckInput = False
            End If
            If CheckInput Then      'If nothing wrong yet
                ' The fixed name "BrireLorUser" is tried first. The user name is tried next, cut
                ' to 16 characters, so a 20-character name uses its first 16.
                Dim TrialU As String = "BrireLorUser"
                '...validate password
                If Not CheckPassword(Number, Password, TrialU) Then
                    '...if password incorrect due to old bug, try the truncated username
                    Dim SUname As String = Uname
                    If SUname.Length > 16 Then
                        SUname = SUname.Substring(0, 16)
                    End If
                    If Not CheckPassword(Number, Password, SUname) Then
                        CheckInput = False
                    End If
                End If
            End If
        End If

        If CheckInput Then      'If all OK, save what is necessary
            lbWarning.Visible = False

            ' E.g. 9999 becomes 0, the number box is cleared, and the user key saved is the one
            ' for license 8.
            If Number < 10000 Then
                Number = 0
            End If

            If Number > 0 Then
                tbNumber.Text = Number.ToString
            Else
                tbNumber.Text = ""
            End If
            tbUserKey.Text = UserKey(Number)
            SaveSetting("License", "UserKey", tbUserKey.Text, 2)
            SaveSetting("License", "Number", Number.ToString, 2)

            ' In enter-code mode no password was typed, so the password and user name are not
            ' stored.
            If rbEnterCode.Checked Then   'If existing activation code entered
                Exit Function
            End If

            SaveSetting("License", "Password", Password.ToString, 2)
            SaveSetting("License", "User", Uname, 2)
            Exit Function

        Else                'Exit if trial is selected
            ' The warning text follows the selected mode; the trial message covers only the
            ' name-length rule that is checked above.
            CheckInput = False
            If rbTrial.Checked Then
                lbWarning.Text = _
                "Your user name must contain at least 3 and no more than 30 characters."
            ElseIf rbEnterNumber.Checked Then
                lbWarning.Text = _
                "Enter your user name, license number and password exactly as shown on your license certificate."
            Else
                lbWarning.Text = _
                "Enter the activation code exactly as received from CyteNex for Windows."
            End If

            lbWarning.Visible = True
            lbActivated.Visible = False
        End If

    End Function

    ''' <summary>
    ''' Returns "" when DllUserKey fails. Callers write that result straight to the box and to the
    ''' stored UserKey.
    ''' </summary>
    Private Function UserKey(ByVal License As Integer) As String
        '  This function returns the CyteNex for Windows User Key for the given license number.
        'License:   License number.  Numbers below 10000 return the key for license 8.
        ' Return:   User Key, e.g, 2329-6A22-F232-D923 or null string if the key could not be obtained
        Dim OK As Boolean, Key As String = Space(32)

        If License < 10000 Then
            License = 8                             'Return the license 8 key if required
        End If

        ' Key is a buffer of 32 spaces for DllUserKey to fill; 30 is passed with it, and only the
        ' first 17 characters are returned.
        OK = DllUserKey(License, Key, 30)

        If OK Then
            Return Key.Substring(0, 17)
        End If
        Return ""
    End Function

    Private Sub AdvancedSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAdvancedSettings.Click
        Dim ASForm As New AdvancedActivationSettings
        Dim Result As DialogResult = ASForm.ShowDialog()

        ' Only the Retry result resets the form, to an empty trial entry; other dialog results
        ' change nothing here.
        If Result = Windows.Forms.DialogResult.Retry Then       'Fix the license
            ClearInput()
            rbTrial.Enabled = True
            rbTrial.Checked = True
            lbWarning.Text = ""
            lbActivated.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Setting these boxes and radio buttons raises InputChanged and ActivationModeChanged. The
    ''' button settings are written after them, so they hold.
    ''' </summary>
    Private Sub ClearInput()
        tbNumber.Text = ""
        tbPassword.Text = ""
        tbUserKey.Text = ""
        tbActivationCode.Text = ""
        rbTrial.Checked = True
        rbDirect.Checked = True
        btnActivate.Text = "Next"
        btnActivate.Enabled = True
        btnClose.Text = "Cancel"
    End Sub

    Private Sub btnCloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseForm.Click
        Close()
    End Sub

    ''' <summary>
    ''' The field initializer runs before the constructor body, so the value passed to New is what
    ''' Load later reads.
    ''' </summary>
    Private GetTrial As Boolean = True

    Public Sub New(Optional ByVal bTrial As Boolean = True)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GetTrial = bTrial

    End Sub

    Private Sub lbPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPurchase.Click
        ' Opens the purchase page with the system's default handler for the address.
        System.Diagnostics.Process.Start("http://licensing.example/purchase.php")
    End Sub

End Class
