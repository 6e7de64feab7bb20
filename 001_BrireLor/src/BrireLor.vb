Imports System.Text.RegularExpressions
Imports System.Threading
Public Class BrireLor

    ' This is the main form for the BrireLor application.  It stays hidden
    ' and serves the taskbar icon and its menu.

#Region " BrireLor Form "

    Public Sub New()
        MyBase.New()

        'This Is needed for Windows Form Designer support
        InitializeComponent()

    End Sub

    Private Sub BrireLor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If InitializeBrireLor() Then
            ' Display the taskbar icon.
            Me.LaoIcon.Visible = True

            ' This is the Main form, but it keeps running even when hidden, to
            ' process the other, smaller forms as they get instantiated.
            LaoDictionary.Read()
            UpdateMenu()

            ' Create a thread that serves the requests arriving on the
            ' BrireLor pipe to perform the mapping of Lao characters.
            tProcess = New Thread(AddressOf WaitForRequest)
            tProcess.Start()
            ' Create a thread that waits for events to update the System Tray icon.
            uProcess = New Thread(AddressOf WaitForUpdate)
            uProcess.Start()
            UpdateTaskbarMenu()

        Else
            Close()
        End If

    End Sub

    Private tProcess As Thread
    Private uProcess As Thread

    Public myMeter As Meter
    Private CheckCancelled As Boolean 'Set to True to interrupt a long-running process.
    Private Delegate Function SortKeyCallback(ByVal sWord As String, ByVal sMode As Integer) As String
    Private Delegate Function ToUnicodeCallback(ByVal sFile As String) As String
    Private Delegate Function AddWordCallback(ByVal sWord As String) As Boolean
    Private Delegate Function DeleteWordCallback(ByVal sWord As String) As Boolean
    Private Delegate Sub OpenWordListCallback()
    Private Delegate Sub SetVisibleCallback(ByVal bVisible As Boolean)
    Private Delegate Sub OpenThaiListCallback(ByVal sThai As String)


    Private Const MOD_ALT As Integer = &H1
    Private Const MOD_CTRL As Integer = &H2
    Private Const MOD_SHIFT As Integer = &H4
    Private Const MOD_WIN As Integer = &H8
    Private Const VK_NUMPAD1 As Integer = &H61
    Private Const VK_PAUSE As Integer = &H13

    ' Constants.
    Private Const BUFFSIZE As Short = 30000

    ' Declare buffers and variables.
    Private chBuf(BUFFSIZE) As UInt16
    Private Buffer(BUFFSIZE * 2) As UInt16

    Private hPipe As Integer 'Handle to the BrireLor pipe

    Public Sub UpdateMenu()

        ' Handle the situation where Thai alphabet settings change while the
        ' BrireLor system is running.

        ' This method updates the Menu (options) after the Dictionary is
        ' read.

        ThaiDictionary.Initialize()

        ThaiLaoWordListMenuItem.Enabled = True

        LaoDictionaryMenuItem.Enabled = True

    End Sub

#Region "Pipe functions"

    Public Function Unpack(ByVal buf() As UInt16, ByVal iStart As Integer, ByVal nChars As Integer) As String

        ' Read the UCS-2 characters of the pipe input buffer into a string.

        Dim sBuf As String = ""

        For i As Integer = iStart To nChars - 1
            sBuf = sBuf & ChrW(buf(i))
        Next

        Return sBuf

    End Function

    Public Function Pack(ByVal s As String, ByVal byteCount As Integer) As UInt16()

        ' The output consists of a length word followed by the UCS-2
        ' characters of the string.

        Dim brr(Len(s)) As UInt16

        If byteCount < 32767 Then
            brr(0) = CType(byteCount, UInt16)
        Else
            brr(0) = 32767
        End If

        For i As Integer = 1 To Len(s)
            brr(i) = CType(AscW(Mid(s, i, 1)), UInt16)
            ' Note, Mid$ is one-based, but VB pipe input CHARs are zero-based.
        Next

        Return brr

    End Function

#End Region

#Region "CyteNex Functions only"

    Public Sub WaitForRequest()
        Dim bResult As Boolean
        Dim cReq As Byte
        Dim iReq As Short
        Dim iOpt As Byte
        Dim keyState As Integer
        Dim iFontCode As Byte
        Dim iOption As Byte
        Dim s As String
        Dim openMode As Integer = PIPE_ACCESS_DUPLEX
        Dim pipeMode As Integer = PIPE_TYPE_MESSAGE Or PIPE_READMODE_MESSAGE
        Dim result As Integer
        Dim cbRead As Integer
        Dim cbToWrite As Integer

        ' Create a connection to process pipe.
        hPipe = CreateNamedPipe(MyPipe, openMode, pipeMode, 10, 10000, 2000, 10000, IntPtr.Zero)

        'Loop to handle a sequence of Lao mapping operations from the calling
        'process.
        bResult = True
        Do While bResult

            result = ConnectNamedPipe(hPipe, 0)

            ' Read error if the data is 60 Kb or more: BUFFSIZE characters are two bytes each.
            result = ReadFile(hPipe, chBuf, BUFFSIZE * 2, cbRead, 0)

            ' If we have the 0xFFFF flag or a quit request, terminate the mapping loop.
            iReq = chBuf(0) And 255
            cReq = (chBuf(0) And &HFF00) >> 8
            iFontCode = cReq And &H1F
            iOption = (cReq And &H60) >> 5

            If (chBuf(0) = &HFFFF) Or (iReq = LFC.QUIT) Then

                result = DisconnectNamedPipe(hPipe)
                bResult = False
                Exit Do

            End If

            If cbRead > 2 Then
                If chBuf(CInt(cbRead / 2 - 1)) = 0 Then
                    cbRead = cbRead - 2
                End If
            End If

            s = Unpack(chBuf, 1, CInt(cbRead / 2))

            ' If incoming text is for classic typewriting or typesetting,
            ' join all Lao characters.
            Select Case iReq
                Case LFC.BREAK, LFC.CHECK, LFC.JOIN, LFC.ROMANIZE, LFC.SORT, LFC.UNICODE, LFC.WORDLIST, LFC.OLDCODE
                    s = JoinLao(s, iFontCode)
                    If iReq = LFC.SORT Then iFontCode = 0
                    If iReq = LFC.OLDCODE Then iFontCode = 0
                    s = ToUnicode(s, iFontCode)
                    s = s.Replace(ChrW(&H1F), ChrW(173))
                    If HasLaoAlternates(s) Then
                        s = ReplaceLaoAlternates(s)
                    End If
            End Select

            keyState = GetLaoKeyState()

            ' Mappings to be executed within BrireLor:

            Dim sResult As String = s 'Default result is to return same string that was passed in.
            Select Case iReq
                Case LFC.BREAK
                    sResult = SplitLao(s, iOption)
                Case LFC.CHECK
                    sResult = CheckLao(s)
                Case LFC.UNICODE, LFC.OLDCODE
                    If (keyState And MD_WRAP) = MD_WRAP Then sResult = SplitLao(sResult, 0)
                Case LFC.ENABLE
                    Dim iState As Integer = GetLaoKeyState()
                    sResult = iState.ToString
                    If cReq = 1 Then
                        SetLaoKeyState(Convert.ToInt32(s), 3)
                    End If
                Case LFC.DATAPATH
                    sResult = CommonDataPath()
                Case LFC.INSTALLPATH
                    sResult = InstallationPath()
                Case LFC.SORT
                    sResult = SortKey(s, cReq)
                Case LFC.ROMANIZE
                    sResult = RomanizedLao(s)
                Case LFC.OPENTHAILIST
                    OpenThaiWordList(s)
                    sResult = ""
                Case LFC.LAOFROMTHAI
                    If cReq = 1 Then
                        sResult = ThaiLao(s, True)
                    Else
                        sResult = ThaiLao(s, False)
                    End If
                    iFontCode = 0
                Case LFC.WORDLIST
                    If s = "" Then
                        OpenWordList()
                        sResult = ""
                    ElseIf AddWord(s) Then
                        sResult = "True"
                    Else
                        sResult = "False"
                    End If
                Case LFC.OPTIONS
                    SettingsDialog.ShowDialogEx(False)
                Case LFC.GETOPTION
                    sResult = Options.GetOption(cReq)
                Case LFC.SETOPTION
                    sResult = Options.SetOption(s, cReq)
                Case LFC.HWND
                    sResult = Me.Handle.ToString
                Case LFC.CONVERTALL
                    If cReq = 1 Then
                        sResult = AllToUnicode(s)
                    End If
                Case LFC.TEST
                    sResult = "OK"
                Case LFC.ABOUT
                    Select Case cReq
                        Case 1
                            sResult = "12345"
                        Case 2
                            sResult = "31"
                        Case 3
                            With My.Application.Info.Version
                                sResult = String.Format("{0}.{1}.{2}.{3}", .Major, .Minor, .Build, .Revision)
                            End With
                        Case Else
                            SplashScreen.ShowDialog(True)
                            sResult = "OK"
                    End Select
                Case LFC.FONTQUERY
                    sResult = FontFunctions.FontQuery(s)
                Case LFC.METER ' Set meter value.
                    If IsNumeric(s) Then
                        Dim iMeter As Integer = Val(s)
                        Select Case iMeter
                            Case 0
                                ' Create a new Meter object and open it up.
                                If myMeter Is Nothing Then
                                    myMeter = New Meter
                                Else
                                    On Error Resume Next
                                    myMeter.ShowMeter(0)
                                    On Error GoTo 0
                                End If
                                sResult = "Start"
                            Case Is < 0
                                ' Close down the Meter if it has been created.
                                If myMeter IsNot Nothing Then
                                    myMeter.StopMeter()
                                End If
                                sResult = "Finish"
                                myMeter = Nothing
                            Case Else
                                ' If the Meter Cancel button has been pressed,
                                If Meter.Cancelled Or (myMeter Is Nothing) Then
                                    sResult = "Cancel"
                                    myMeter = Nothing
                                Else
                                    If iMeter > 100 Then
                                        iMeter = 100
                                    End If
                                    On Error Resume Next
                                    myMeter.ShowMeter(iMeter)
                                    On Error GoTo 0
                                    sResult = "OK"
                                End If
                        End Select
                    Else
                        ' Set title of meter.
                        If myMeter IsNot Nothing Then
                            myMeter.SetMeterCaption(s)
                        End If
                        sResult = "OK"
                    End If

            End Select

            ' Next, determine the target font code to encode the character string

            iOpt = 0
            Select Case iReq
                Case LFC.BREAK, LFC.CHECK, LFC.JOIN
                    iOpt = iFontCode
                Case LFC.OLDCODE
                    ' For relaxed word-wrap, determine the value of the font code
                    ' from the current BrireLor status.
                    If (keyState And MD_LAO2000) = MD_LAO2000 Then
                        iOpt = 3
                    ElseIf (keyState And MD_LAO95) = MD_LAO95 Then
                        iOpt = 2 'Issue Lao95 codes.
                    Else
                        iOpt = 1
                    End If
            End Select

            ' A zero target code leaves the Lao characters in Unicode
            ' and makes no further conversions.

            If iOpt > 0 Then

                If iOpt <> 3 Then 'Take out all soft hyphens
                    sResult = sResult.Replace(ChrW(173), "")
                End If

                sResult = ToOldCode(sResult, iOpt)
            End If

            ' Write back to the client process pipe.
            cbToWrite = 2 * Len(sResult)
            Buffer = Pack(sResult, cbToWrite)
            cbToWrite = cbToWrite + 2

            result = WriteFile(hPipe, Buffer, cbToWrite, cbRead, 0)

            result = FlushFileBuffers(hPipe)
            result = DisconnectNamedPipe(hPipe)

        Loop

        CloseHandle(hPipe)

    End Sub

    Public Sub WaitForUpdate()

        Dim bContinue As Boolean = True
        Const UpdateLKTaskBarEvent As String = "UpdateLaoKeyTaskBarIcon"
        Dim hEvent As IntPtr = CreateEvent(IntPtr.Zero, False, False, UpdateLKTaskBarEvent)
        If hEvent = IntPtr.Zero Then Exit Sub ' The event was not created.

        Do While bContinue

            ' Wait only 1 minute.
            WaitForSingleObject(hEvent, 60000)
            UpdateTaskbarMenu()

        Loop

    End Sub

    Private Sub BrireLor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Send the termination marker to the request pipe.

        On Error Resume Next
        SplashScreen.Close()
        SplashScreen.Dispose()

        Dim sndBuf(2) As Short
        Dim rcvBuf(2) As Short
        Dim cbWritten As Integer
        sndBuf(0) = CType(-1, Short)

        CallNamedPipe(MyPipe, sndBuf, 4, rcvBuf, 4, cbWritten, 10000)

    End Sub

    Private Sub ExitBrireLor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Terminate()
    End Sub

    Public Sub Terminate()

        ' Close the window.
        Close()

        End

    End Sub

    Public Function JoinLao(ByVal s As String, ByVal fontCode As Integer) As String
        ' Handle zero-width space and delimiters.
        Select Case fontCode
            Case 0
                Return rxClean0.Replace(s, "")
            Case 1
                Return rxClean1.Replace(s, "")
            Case 2
                Return rxClean2.Replace(s, "")
            Case 3
                Return rxClean3.Replace(s, "")
            Case Else
                Return rxClean0.Replace(s, "")
        End Select
    End Function

    ' Here is the place we should do any "magic" that needs to be done
    ' to the input and output strings for CyteNex 8 only.

    Public Function SplitLao(ByVal s As String, ByVal brkMode As Integer) As String

        ' brkMode returns the following Breaking Modes:
        '   0 relaxed word wrapping mode
        '   1 mid-word line breaking.
        '   2 line breaks at end of line.
        '   3 line breaks at end of last Lao word.
        Dim sText As String

        ' Top condition simplifies potentially more complex logic below:
        If (brkMode = 0) And (Options.WordList <> 0) Then

            sText = WrapLao(s)
            Return ProcessLao(sText, AddressOf InsertAllBreaks)

        Else

            Return ProcessLao(s, AddressOf BreakAtSyllables)

        End If

    End Function

    Private Sub SetVisible(ByVal bVisible As Boolean)

        ' Set the visibility of BrireLor's main form.  Use the
        ' threadsafe callback-pointer logic. 

        If Me.InvokeRequired Then

            Dim d As New SetVisibleCallback(AddressOf SetVisible)
            Me.Invoke(d, New Object() {bVisible})

        Else

            Me.Visible = bVisible

        End If

    End Sub

    Private Function SortKey(ByVal sWord As String, ByVal sMode As Integer) As String

        ' Return the given Lao word's sort key by calling the LaoStrings
        ' method.  Use the threadsafe callback-pointer logic.

        If Me.InvokeRequired Then

            Dim d As New SortKeyCallback(AddressOf SortKey)
            Return Me.Invoke(d, New Object() {sWord, sMode})

        Else

            SortKey = LaoSortKey(sWord, sMode)

        End If

    End Function

    Private Function AllToUnicode(ByVal sFile As String) As String

        ' Convert an MS Word 97 file into Unicode text by calling the
        ' XMLUnicodeConverters.WordXMLtoUnicode function.  Use the 
        ' threadsafe callback-pointer logic.

        If Me.InvokeRequired Then

            Dim d As New ToUnicodeCallback(AddressOf AllToUnicode)
            Return Me.Invoke(d, New Object() {sFile})

        Else

            AllToUnicode = WordXMLtoUnicode(sFile)

        End If

    End Function

    Public Function AddWord(ByVal sWord As String) As Boolean

        ' Add the given Lao word to the user's dictionary ("Yes" list) by
        ' calling the LaoDictionary method. Use the threadsafe callback-
        ' pointer logic.

        Dim bResult As Boolean = False
        If Me.InvokeRequired Then

            Dim d As New AddWordCallback(AddressOf AddWord)
            Return Me.Invoke(d, New Object() {sWord})

        Else
            ' Connect to the dictionary.
            Dim connect As OleDb.OleDbConnection = ConnectCyteNexDatabase(False)
            connect.Open()
            bResult = LaoDictionary.AddWordToUserList(sWord, connect, False)
            connect.Close()
            connect.Dispose()

        End If

        Return bResult

    End Function

    Public Function DeleteWord(ByVal sWord As String) As Boolean

        Dim bResult As Boolean = False
        If Me.InvokeRequired Then

            Dim d As New DeleteWordCallback(AddressOf DeleteWord)
            Return Me.Invoke(d, New Object() {sWord})

        Else
            ' Connect to the dictionary.
            Dim connect As OleDb.OleDbConnection = ConnectCyteNexDatabase(False)
            connect.Open()
            bResult = LaoDictionary.DeleteWordFromUserList(sWord, connect)
            connect.Close()
            connect.Dispose()

        End If

        Return bResult

    End Function

    Private Sub OpenWordList()

        ' Open a new Lao Word List form, unless one is active, in which case,
        ' bring it to the top.

        If Me.InvokeRequired Then

            Dim d As New OpenWordListCallback(AddressOf OpenWordList)
            Me.Invoke(d)

        Else

            For Each frm As Object In My.Application.OpenForms
                If frm.GetType().ToString = "BrireLor.WordList" Then
                    DirectCast(frm, WordList).Activate()
                    Exit Sub ' return to calling process
                End If
            Next

            ' No active form exists, create a new one:

            WordList.Show()

        End If

    End Sub

    Private Sub OpenThaiWordList(ByVal sThai As String)

        ' Open a new ThaiWordList form, unless one is active, in which case,
        ' bring it to the top.

        If Me.InvokeRequired Then

            Dim d As New OpenThaiListCallback(AddressOf OpenThaiWordList)
            Me.Invoke(d, New Object() {sThai})

        Else

            For Each frm As Object In My.Application.OpenForms
                If frm.GetType().ToString = "BrireLor.ThaiWordList" Then
                    DirectCast(frm, ThaiWordList).Activate()
                    Exit Sub ' return to calling process
                End If
            Next

            ' No active form exists, create a new one:

            Dim thaiDialog As New ThaiWordList
            thaiDialog.Show()
            If sThai <> "" Then thaiDialog.SetThai(sThai)

        End If

    End Sub

    Private Function CheckLao(ByVal s As String) As String

        ' Check string for delimiters and apply appropriate Lao mapping rules.

        Return ProcessLao(s, AddressOf CheckLaoString)

    End Function

    Private Function WrapLao(ByVal s As String) As String

        ' Word-wrap string using pattern-recognition if wordlist is set.
        ' Otherwise default to limited syllable wrapping.

        Return ProcessLao(s, AddressOf WrapLaoString)

    End Function

    Public Delegate Function LaoProcess(ByVal ipString As String) As String
    ' ipString is input string

    Private Function ProcessLao(ByRef s As String, ByVal op As LaoProcess) As String

        Dim i As Integer

        'need to join before segmenting incase revowel will fall in front of segment marker
        'causing all subsequent characters up to start of next syllable to be dropped.

        Dim segList() As String = Segments(s)

        For i = 1 To segList.Count - 1 Step 2
            segList(i) = op(segList(i))

            If CheckCancelled Then
                Return s
            End If

        Next

        If segList.Count > 0 Then Return Join(segList, "") Else Return s
        ' The Join function incorrectly returns an empty string in case 
        ' segList is empty.

    End Function

    Private Function ProcessThai(ByRef s As String, ByVal Interactive As Boolean, _
        ByVal op As LaoProcess) As String

        'need to join before segmenting incase revowel will fall in front of segment marker
        'causing all subsequent characters up to start of next syllable to be dropped.

        ThaiStrings.InteractiveTranslation = Interactive

        If Options.ThaiLaoSelection = ThaiLaoSelections.None Then s = s.Replace(ChrW(&H200B), "")
        ' Remove zero-width spaces from Thai segments, in case user is mapping from Unicode Thai.

        Dim i As Integer
        Dim segList() As String = ThaiSegments(s)

        For i = 1 To segList.Count - 1 Step 2
            segList(i) = op(segList(i))

            If CheckCancelled Then
                Return s
            End If

        Next

        If segList.Count > 0 Then Return Join(segList, "") Else Return s
        ' The Join function incorrectly returns an empty string in case 
        ' segList is empty.

    End Function

    Private Function CheckLaoString(ByVal s As String) As String
        ' Checks string for delimiters and applies appropriate Lao rules.
        If ((Options.WordList And 1) = 0) Then
            CheckLaoString = BreakAtSyllables(s)
        Else
            CheckLaoString = LaoDictionary.SplitLaoByWords(s, False, False)
        End If

    End Function

    Private Function WrapLaoString(ByVal s As String) As String

        ' Checks string for delimiters and applies appropriate Lao rules.
        If ((Options.WordList And 1) = 0) Then
            WrapLaoString = BreakAtSyllables(s)
        Else
            WrapLaoString = LaoDictionary.SplitLaoByWords(s, True, False)
        End If
    End Function

    Private Function ThaiLao(ByVal s As String, Optional ByVal Interactive As Boolean = False) As String

        ' Convert phrase from Thai script to Cytenex.

        Return ProcessThai(s, Interactive, AddressOf ThaiToLao)

    End Function

    Private Function RomanizedLao(ByVal s As String) As String

        ' Convert phrase from Cytenex to a romanization of the Lao language.

        Return ProcessLao(s, AddressOf RomanizePhrase)

    End Function

    ' The following procedures are invoked by the task bar menu

#End Region

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ExitBrireLor()
    End Sub

    Private Sub UserSettingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserSettingsMenuItem.Click
        SettingsDialog.ShowDialogEx(True)
    End Sub

    Private Sub LaoDictionaryMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaoDictionaryMenuItem.Click
        OpenWordList()
    End Sub

    Private Sub LaoOnOff(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaoOnOffMenuItem.Click
        ToggleLaoOnOff()
    End Sub

    Private Sub WrapOnOff(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapOnOffMenuItem.Click
        ToggleBreaksOnOff()
    End Sub

    Public Sub ToggleLaoOnOff()
        LaoOn(Not MappingOn)
    End Sub

    Public Sub ToggleBreaksOnOff()
        EnableBreaks(Not Options.Wrap)
    End Sub

    Public Sub LaoOn(ByVal Enable As Boolean)
        MappingOn = Enable
        Options.Refresh(False) 'Don't refresh the word list when changing Lao on/off status.
    End Sub

    Public Sub EnableBreaks(ByVal Enable As Boolean)
        ' Setting breaks On also turns mapping on.
        Options.Wrap = Enable
        If Options.Wrap Then MappingOn = True
        Options.Refresh(True)
    End Sub

    Public Sub ConstrainInput(ByVal Enable As Boolean)
        Options.Constrain = Enable
        Options.Refresh(True)
    End Sub

    Public Sub RomanInput(ByVal Enable As Boolean)
        Options.Phonetic = Enable
        Options.Refresh(True)
    End Sub

    Private Sub LaoIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LaoIcon.MouseDoubleClick
        ToggleLaoOnOff()
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        SplashScreen.ShowDialog(True)
    End Sub

    Private Sub UpdateTaskbarMenu()

        ' WaitForUpdate calls this from its own thread: the tray is updated on the form's thread,
        ' while the form has one (not after Close).
        If Me.InvokeRequired Then
            If Me.IsHandleCreated Then Me.Invoke(New MethodInvoker(AddressOf UpdateTaskbarMenu))
            Exit Sub
        End If

        ' Check the icon picture according to option selected.

        Dim keyState As Integer = GetLaoKeyState()

        ' Determine the Lao code page:
        Dim sCodePage As String = "LSWin codes"
        ' Default value: LSWin98, LSWinCE, etc.
        If (keyState And MD_LAO95) <> 0 Then sCodePage = "Lao95 codes"
        If (keyState And MD_LAO2000) <> 0 Then sCodePage = "Lao2000 codes"

        If (keyState And MD_MAPPED) <> 0 Then

            MappingOn = True

            Select Case (keyState And &H16)
                Case 0
                    LaoIcon.Icon = My.Resources.LaoOldCodeStandardNoBreaks
                    LaoIcon.Text = "Lao typewriter input (" & sCodePage & ")"
                Case 2
                    LaoIcon.Icon = My.Resources.LaoUnicodeStandardNoBreaks
                    LaoIcon.Text = "Lao typewriter input (Unicode)"
                Case 4
                    LaoIcon.Icon = My.Resources.LaoOldCodeStandardWrapped
                    LaoIcon.Text = "Lao typewriter input (" & sCodePage & " wrapped)"
                Case 6
                    LaoIcon.Icon = My.Resources.LaoUnicodeStandardWrapped
                    LaoIcon.Text = "Lao typewriter input (Unicode wrapped)"
                Case 16
                    LaoIcon.Icon = My.Resources.LaoOldCodeRomanNoBreaks
                    LaoIcon.Text = "Phonetic Lao input (" & sCodePage & ")"
                Case 18
                    LaoIcon.Icon = My.Resources.LaoUnicodeRomanNoBreaks
                    LaoIcon.Text = "Phonetic Lao input (Unicode)"
                Case 20
                    LaoIcon.Icon = My.Resources.LaoOldCodeRomanWrapped
                    LaoIcon.Text = "Phonetic Lao input (" & sCodePage & " wrapped)"
                Case 22
                    LaoIcon.Icon = My.Resources.LaoUnicodeRomanWrapped
                    LaoIcon.Text = "Phonetic Lao input (Unicode wrapped)"
            End Select

            LaoOnOffMenuItem.CheckState = CheckState.Checked

        Else ' Set to the traditional display mode ("MS Multilingual")

            MappingOn = False

            LaoIcon.Icon = My.Resources.LaoUnmapped
            LaoIcon.Text = "CyteNex 8 - Lao input off"

            LaoOnOffMenuItem.CheckState = CheckState.Unchecked

        End If

        If (keyState And MD_WRAP) <> 0 Then
            WrapOnOffMenuItem.CheckState = CheckState.Checked
        Else
            WrapOnOffMenuItem.CheckState = CheckState.Unchecked
        End If

        With PhoneticOnOffMenuItem
            If Options.Phonetic Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If
        End With

    End Sub

    Private Sub LaoHelpMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaoHelpMenuItem.Click
        With New Process
            .StartInfo.UseShellExecute = True
            .StartInfo.FileName = InstallationPath() & "\BrireLor.chm"
            .Start()
        End With
    End Sub

    Private Function HasLaoAlternates(ByVal sLao As String) As Boolean
        Dim rxAlternate As New Regex("[\uE001-\uE020]")
        Return rxAlternate.IsMatch(sLao)
    End Function

    Private Function ReplaceAlternates(ByVal m As Match) As String

        Select Case AscW(m.ToString)

            Case &HE001
                Return ChrW(&HEC8)     ' Mai ek

            Case &HE002
                Return ChrW(&HEC9)     ' Mai tho

            Case &HE003
                Return ChrW(&HECA)     ' Mai ti

            Case &HE004
                Return ChrW(&HECB)

            Case &HE005
                Return ChrW(&HECC)

            Case &HE006
                Return ChrW(&HECD) & ChrW(&HEC8)

            Case &HE007
                Return ChrW(&HEB1) & ChrW(&HEC8)

            Case &HE008
                Return ChrW(&HEB4) & ChrW(&HEC8)

            Case &HE009
                Return ChrW(&HEB5) & ChrW(&HEC8)

            Case &HE00A
                Return ChrW(&HEB6) & ChrW(&HEC8)

            Case &HE00B
                Return ChrW(&HEB7) & ChrW(&HEC8)

            Case &HE00C
                Return ChrW(&HEBB) & ChrW(&HEC8)

            Case &HE00D
                Return ChrW(&HECD) & ChrW(&HEC9)

            Case &HE00E
                Return ChrW(&HEB1) & ChrW(&HEC9)

            Case &HE00F
                Return ChrW(&HEB4) & ChrW(&HEC9)

            Case &HE010
                Return ChrW(&HEB5) & ChrW(&HEC9)

            Case &HE011
                Return ChrW(&HEB6) & ChrW(&HEC9)

            Case &HE012
                Return ChrW(&HEB7) & ChrW(&HEC9)

            Case &HE013
                Return ChrW(&HEBB) & ChrW(&HEC9)

            Case &HE014
                Return ChrW(&HEAB) & ChrW(&HEBC)

            Case &HE015
                Return ChrW(&HEB8)

            Case &HE016
                Return ChrW(&HEB9)

            Case &HE017
                Return ChrW(&HEC8) & ChrW(&HEB3)

            Case &HE018
                Return ChrW(&HEC9) & ChrW(&HEB3)

            Case Else
                Return "?" ' Undefined, unknown code, should be displayed as a question mark.

        End Select

    End Function

    Private Function ReplaceLaoAlternates(ByVal sLao As String) As String
        Dim rxAlternate As New Regex("[\uE001-\uE020]")
        Dim rxMatch As New MatchEvaluator(AddressOf ReplaceAlternates)
        Return rxAlternate.Replace(sLao, rxMatch)
    End Function

    Private Sub ThaiLaoWordListMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThaiLaoWordListMenuItem.Click
        OpenThaiWordList("")
    End Sub

    Private rxClean0 As New Regex("[\u200B\xAD\x1F\xB7]") ' Zero-width space, soft hyphen, unit separator, middle dot.
    Private rxClean1 As New Regex("[\u200B\x2D\x1F]") ' Zero-width space, hyphen, unit separator.
    Private rxClean2 As New Regex("[\u200B\u2013\x1F]") ' Zero-width space, En dash, etc. 
    Private rxClean3 As New Regex("[\u200B\u2013\x1F]") ' Zero-width space, En dash, etc. 

    Private Sub PhoneticOnOffMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneticOnOffMenuItem.Click
        If Options.Phonetic Then
            Options.Phonetic = False
        Else
            Options.Phonetic = True
        End If

        Dim lState As Integer = 0
        If Options.Phonetic Then
            lState = MD_PHONETIC
        End If
        SetLaoKeyState(lState, MD_PHONETIC)
        Options.Save()
        UpdateTaskbarMenu()

    End Sub

    Private Sub BrireLor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Visible = False
    End Sub

#End Region

End Class
