Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Module Initialization

' Initialization and termination
' InitializeBrireLor is called to initialize CyteNex - if it returns false, must terminate
' ExitBrireLor may be called to terminate normally
'   (event procs must still have ChDir "" to release current directory)
' 32-bit native
Private Declare Function Initialize Lib "LaoKey8" (ByVal Logging As Boolean, <MarshalAs(UnmanagedType.LPStr)> ByRef DebugFile As String) As Boolean

Private Declare Function CheckIntegrity Lib "LaoKey8" () As Boolean

Public Enum MSApplications
WORD
EXCEL
POWERPOINT
ACCESS
End Enum

Private Declare Function InstallAddIn Lib "LaoKey8" (<MarshalAs(UnmanagedType.LPStr)> ByRef AddIn As String, <MarshalAs(UnmanagedType.LPStr)> ByRef AddInPath As String, <MarshalAs(UnmanagedType.LPStr)> ByRef Menu As String) As Boolean

Public Declare Function LicenseFromKey Lib "LaoKey8" (<MarshalAs(UnmanagedType.LPStr)> ByRef pKey As String, ByRef Licence As Integer, ByRef Options As Integer, ByRef Seat As Integer) As Integer

Private Declare Function EnableMapping Lib "LaoKey8" (ByVal Enable As Integer) As Boolean

Public Declare Function EnableDebugging Lib "LaoKey8" (ByVal Enable As Boolean, <MarshalAs(UnmanagedType.LPStr)> ByRef DebugFile As String) As Boolean

Public Declare Sub Debug Lib "LaoKey8" (<MarshalAs(UnmanagedType.LPStr)> ByRef pText As String)

Public Declare Function SetHotkey Lib "LaoKey8" (ByVal HotKey As Integer) As Boolean

Private Declare Function SetState Lib "LaoKey8" (ByVal Value As Integer, ByVal Mask As Integer) As Integer

Private Declare Function GetState Lib "LaoKey8" () As Integer

Public objLaoKeyMutex As System.Threading.Mutex
Public objCyteNexMutex As System.Threading.Mutex
Public SplashScreen As SplashScreen

Private Const MAXPATTERN As Integer = 39
Friend SortPatterns(MAXPATTERN) As System.Text.RegularExpressions.Regex
Friend SyllablePattern As System.Text.RegularExpressions.Regex

Friend Options As Settings
Public Info As SupplierInfo
Friend Const HKLM As Integer = 1
Friend Const HKCU As Integer = 2
Public LogFile As String
Public Logging As Boolean
Friend MappingOn As Boolean

Private Sub MyExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
Dim ex As Exception = CType(e.ExceptionObject, Exception)
MsgBox(ex.Message & vbCrLf & vbCrLf & ex.StackTrace, vbOKOnly + vbCritical + vbSystemModal + vbMsgBoxSetForeground, "BrireLor has encountered an error and must terminate")
BrireLor.Terminate()
End Sub

Function InitializeBrireLor() As Boolean

Dim x64 As Boolean
Dim Auto As Boolean = False, currentDomain As AppDomain
Dim InitOK As Boolean

' Check if auto start and logging requested

LogFile = System.IO.Path.GetTempPath & "BrireLor.log"
LogFile = Initialization.GetSetting("Debugging", "Path", LogFile)
Logging = False
Dim args As String() = Environment.GetCommandLineArgs

For i As Integer = 1 To args.Count - 1

  Select Case args(i).ToUpper

    Case "-L", "-LOG", "/L", "/LOG"
      Logging = True

    Case "-A", "-AUTO", "/A", "/AUTO"
      Auto = True
    End Select

Next

  If Auto = True Then
    
    If Not (Convert.ToBoolean(Initialization.GetSetting("Startup", "Auto", "True"))) Then
      Return False
    End If
  End If
'-------
    currentDomain = AppDomain.CurrentDomain
	 AddHandler currentDomain.UnhandledException, AddressOf MyExceptionHandler
'----
   ' is application already running?

  If AlreadyExecuting() Then Return False

  ' --- initialize BrireLor (read CyteNex dialect, sort patterns) ---
  ' - asks user to run def file editor if no dialect file, or cannot be read
  ' Declare in UI layer

  Try
    InitOK = Initialize(Logging, LogFile)

  Catch ex As Exception

    MsgBox("LaoKey8.dll is missing.  Please use Control Panel - Programs and Features to Repair or Re-install CyteNex 8.", MsgBoxStyle.Critical, MYCAPTION)
    Return False
  End Try

  If Not InitOK Then
    MsgBox("Unable to start CyteNex 8 due to invalid Windows configuration (WMI failure)." & vbCrLf & "Turn the computer off (completely) and restart-Windows and try again, " & vbCrLf & "but if this message continues, get professional assistance or re-install Windows.", MsgBoxStyle.Critical, MYCAPTION)
    Return False
  End If

  ' also check if supplier defined on this machine; often easier to deploy that way

  Info = New SupplierInfo()

  ' Show the splash screen - this locks until the splash screen has shut down
  SplashScreen = New SplashScreen
  Options = New Settings
  Options.Load()

  ' Don't show the splash screen if it has been dismissed before in Settings
  If Info.Visible Or Not Options.HideSplash Then
    SplashScreen.ShowDialog(False)
  End If

   InstallAddIn("dot", "Microsoft\Word\STARTUP", "")
    If OfficeAppVersion(MSApplications.WORD, x64) > 11 Then
      InstallAddIn("dotm", "Microsoft\Word\STARTUP", "Menu")
  End If
   
  InstallAddIn("xla", "Microsoft\AddIns", "")

    If OfficeAppVersion(MSApplications.EXCEL, x64) > 11 Then
      InstallAddIn("xlam", "Microsoft\AddIns", "Menu")
     EnableAddIns("Excel", "BrireLor.xla", "BrireLorMenu.xlam")
    Else
    ' find and enable BrireLor.xla add-in
     EnableAddIns("Excel", "BrireLor.xla")
    End If

    InstallAddIn("ppa", "Microsoft\AddIns", "")

    If OfficeAppVersion(MSApplications.POWERPOINT, x64) > 11 Then
      InstallAddIn("ppam", "Microsoft\AddIns", "Menu")
      EnableAddIns("PowerPoint", "BrireLor.ppa", "BrireLorMenu.ppam")
    Else
    ' find and enable BrireLor.ppa add-in
     EnableAddIns("PowerPoint", "BrireLor.ppa" )
    End If
If OfficeAppVersion(MSApplications.ACCESS, x64) > 10 Then
    ' Install Access CyteNex library
    If x64 Then
      InstallAddIn("mde", "Microsoft\AddIns", "AddIn64")
    Else
      InstallAddIn("mde", "Microsoft\AddIns", "AddIn")
    End If
  End If
  ' enable keyboard mapping, tell LaoKey to reset keyboard and set hotkey
  If Options.Hotkey <> 0 Then

    If Not EnableMapping(True) Then
      MsgBox("Unable to enable keyboard mapping  - application components possibly corrupted. Re-install BrireLor", MsgBoxStyle.Critical, MYCAPTION)
      Return False

    End If

    Options.Refresh(True)
    SetHotkey(CInt(Options.Hotkey))

  End If

  EnableDebugging(False, 1)
  Logging = False
 
  StoreSortPatterns()

  ' --- read Lao fonts and substitutions from MDB file in application data folder ---
  ' to be used to translate from Lao-Ranges and Unicode, display, build syllable pattern, etc.
  ' - tell user if cannot read the font information

  If Not ReadFonts() Then

    MsgBox("Unable to read BrireLor Reference Database - restore database to application data folder, or re-install BrireLor", MsgBoxStyle.Critical, MYCAPTION)
    Return False

  End If

  ' --- create font codes array ---

  FontFunctions.LoadFontCodes()

  ' --- build syllable pattern ---

  ' Declare in UI Layer

  SyllablePattern = New System.Text.RegularExpressions.Regex(BuildSyllablePattern())

  ' --- initialize Lao-Roman transliteration tables ---

  ' Shared (Reading from Database)

  ReadRomanTable(0)

  ' initialization is complete

  Return InitOK
End Function

Private Function EnableAddIns(ByVal AppName As String, ByVal AddInName As String, Optional ByVal MenuAddInName As String = "") As Boolean
Dim OK As Boolean
Dim OfficeObj As Object = Nothing


        OK = False

  Try

    OfficeObj = CreateObject(AppName & ".Application")
  Catch ex As Exception

    Return False

  End Try

  If OfficeObj Is Nothing Then Return False

    OK = EnableAddIn(AppName, OfficeObj, AddInName)

    If Not MenuAddInName = "" Then OK = OK And EnableAddIn(AppName, OfficeObj, MenuAddInName)

    OfficeObj.Quit

    Return OK

End Function

Private Function EnableAddIn(ByVal AppName As String, ByRef obj As Object, ByVal AddInName As String) As Boolean

  Dim Addin As Object

  Select Case AppName

    Case "Excel"
            obj.DisplayAlerts = False

    ' --- excel ---

            For Each Addin In obj.Addins

        If Addin.Name = AddInName Then

                    Try

                        Addin.Installed = True
                        Return True

                    Catch ex As Exception

                        Return False

                    End Try

        End If

            Next

        Case "PowerPoint"


      ' --- power point has no installed property ---
      ' find the installed addin

            For Each Addin In obj.Addins

        If Addin.Name = Split(AddInName, ".")(0) Then

                    Try

                        Addin.Loaded = True

                        Return True

                    Catch ex As Exception

                        Return False

                End Try

            End If

            Next


      ' --- power point has to add addin if not installed already - can't delete it anyway ---

      Dim PowerPointPath As String

      PowerPointPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

      PowerPointPath = PowerPointPath & "\Microsoft\AddIns\" & AddInName

            Try

                Addin = obj.AddIns.Add(PowerPointPath)

            Catch ex As Exception

                Return False

            End Try

            If Addin Is Nothing Then Return False

      ' connect the new addin

            Addin.Loaded = True
            Addin.AutoLoad = True

            Return True

        Case Else

            Return False

    End Select

End Function

Function OfficeAppVersion(ByVal App As Initialization.MSApplications, ByRef x64 As Boolean) As Integer
Dim RegPath As String
Dim RegKey As RegistryKey
Dim ClassKey As RegistryKey
Dim AppKey As RegistryKey
Dim AppName, SubKey, AppPath As String
Dim ex As Exception
Dim MicrosoftAppKey As RegistryKey

    OfficeAppVersion = 0
    Dim AddRegString As Boolean = False
    x64 = False

    
    Select Case App 

                Case MSApplications.EXCEL
                    AppPath = "Excel.Application"
                    SubKey = "EXCEL.EXE"

                Case MSApplications.POWERPOINT
                    AppPath = "PowerPoint.Application"
                    SubKey = "POWERPNT.EXE"

                Case MSApplications.WORD
                    AppPath = "Word.Application"
                    SubKey = "WINWORD.EXE"

                Case MSApplications.ACCESS
                    AppPath = "Access.Application"
                    SubKey = "MSACCESS.EXE"
                    AddRegString = True
                Case Else
                    Return 0

    End Select

    ' Get the Current Version by looking at the Registry Keys form Microsoft Office
    ' If no Microsoft Office then CurVer key will be missing.

    RegKey = Registry.ClassesRoot

    ClassKey = RegKey.OpenSubKey(AppPath)

    If ClassKey IsNot Nothing Then
        AppKey = ClassKey.OpenSubKey("CurVer")

        If AppKey IsNot Nothing Then
            Try

                OfficeAppVersion = CInt(AppKey.GetValue("").ToString.Split("."c)(2))

            Catch ex

            End Try

                AppKey.Close()
            End If

        ClassKey.Close()
    End If

    RegKey.Close()
    If AddRegString = False Then Return OfficeAppVersion

    Dim rVal As Integer = -1
    AppName = ""

        RegPath = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & SubKey
        RegKey = Registry.LocalMachine

        MicrosoftAppKey = RegKey.OpenSubKey(RegPath)

        If Not MicrosoftAppKey Is Nothing Then
            AppName = MicrosoftAppKey.GetValue("").ToString
            MicrosoftAppKey.Close()
        End If
        RegKey.Close()

    If AppName <> "" Then
      Dim machine As Integer = -1
      If GetBinaryType(AppName, machine) Then
        rVal = machine
      End If
    End If
    x64 = (rVal = SCS_64BIT_BINARY)
    Return OfficeAppVersion
End Function

Function OfficeAppEdition(ByVal App As Initialization.MSApplications) As Integer
    Dim rVal As Integer = -1
    Dim subkey As String
    Dim AppName As String = ""

        Select Case App

            Case MSApplications.EXCEL
                subkey = "EXCEL.EXE"

            Case MSApplications.POWERPOINT
                subkey = "POWERPNT.EXE"

            Case MSApplications.WORD
                subkey = "WINWORD.EXE"

            Case MSApplications.ACCESS
                subkey = "MSACCESS.EXE"

            Case Else
                Return 0

        End Select

        Dim RegPath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & subkey
     Dim RegKey As RegistryKey = Registry.LocalMachine

    Dim MicrosoftAppKey As RegistryKey = RegKey.OpenSubKey(RegPath)

    If Not MicrosoftAppKey Is Nothing Then
      AppName = MicrosoftAppKey.GetValue("").ToString
      MicrosoftAppKey.Close()
    End If
    RegKey.Close()

    If AppName <> "" Then
      Dim machine As Integer = -1
      If GetBinaryType(AppName, machine) Then
        rVal = machine
      End If
      MsgBox(AppName & ": " & CStr(machine))
    End If
    Return rVal
End Function

Public Sub StoreSortPatterns()

      ' --- build sort patterns ---

      ' In this section, define the various parts of the Lao surface structure.
      Dim strInitialPattern As String = "[ກ-ລສຫອຮໜໝ]"
      Dim strWorVPattern As String = "[ງຍນມຣລວຼ]"
      Dim strInitial1Pattern As String = "((ຫ" & strWorVPattern & ")|(" & strInitialPattern & "[ວຣລຼ]?)|(ວ))"

      Dim strTonePattern As String = "[" & Replace("ກ່ກ້ກ໊ກ໋ກ໌", "ກ", "", 1) & "]?"
      Dim strFinalPattern As String = "[ກດບງຍນມວ]"
      Dim strExtra As String = "((ໆ[.]?)|(ຯ[.]?)|([ກ-ຮ]໌[.]?)|([.]))"

      Dim strPatterns(MAXPATTERN) As String
      ' Each element of the strPatterns array contains one hard syllable pattern template.
      ' Each element of the basic sort order array, which has the same dimension as strPatterns,
      ' is a linear representation of the order of Cytenex characters
      ' A, B or C are hard syllable patterns - they are not the same as constants
      ' A° = leading short a sound before a consonant -    a + B1
      ' A'°= short e, long e, short or long o before a consonant - o +  -ໍ + C0
      ' AຯB = mai yai or kho kuay - prefix maikho + omit as if it were suffix inherant a + B2 + I
      ' A'ຯB = mai yai or kho kuay - suffix maikho + non-inherant o + C0 + sort ໍ as າ + I
      ' A°B = short a with final consonants - a + B2 + I
      ' AB = aa with any final consonant or kho kuay - a +  າ + B2
      ' AB°າC = aa with suffix consonant - a + B2 + sort ໍ as າ + C2
      ' AB° = sort inherant a after final consonant - a + B2
      ' A°Bອ = leading short a sound after a consonant - a + B2 + treat ອ as າ (extra character )
      ' A'°B = long e, long o, with consonant buffer - o + C2
      ' A'°Bອ = ae, aw, ãe, includes consonant buffer- o + B2
      ' A°Bຳ = am - a+ B2 sort ຳ as sort ັ+າ
      ' A°ຳ = am - a + sort ຳ as sort ັ+າ
      ' ໃC = -ai - treat as A' to sort
      ' ໂC = -o - treat as A' to sort

      strPatterns(0) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB0"                               '  A°
      strPatterns(1) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & ")"     '  AB°
      strPatterns(2) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB2(?<Final>" & strFinalPattern & "?)"    'AB
      strPatterns(3) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB4(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(4) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB5(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(5) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB6(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(6) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB7(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(7) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB8(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(8) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB9(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"    ' A°B
      strPatterns(9) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB0"                                         ' A'°
      strPatterns(10) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & ")"     ' AB°
      strPatterns(11) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")(\u00B7?)(?<Final>" & strFinalPattern & "?)"  ' A'°B
      strPatterns(12) = "^\u0EC1(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB0"                      ' A'°
      strPatterns(13) = "^\u0EC1(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & ")"            ' AB°
      strPatterns(14) = "^\u0EC1(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")(\u00B7?)(?<Final>" & strFinalPattern & "?)"         ' A'°B
      strPatterns(15) = "^\u0EC2(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB0"                         ' A'°
      strPatterns(16) = "^(?<Initial>" & strInitial1Pattern & ")\u0EBB(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & ")"              'AຯB
      strPatterns(17) = "^\u0EC2(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")(\u00B7?)(?<Final>" & strFinalPattern & "?)"           'A'°B"
      strPatterns(18) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB2\u0EB0"                 ' a'°B
      strPatterns(19) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0EAD(?<Final>" & strFinalPattern & ")"                   ' A°Bອ
      strPatterns(20) = "^(?<Initial>" & strInitial1Pattern & ")\u0ECD(?<Tone>" & strTonePattern & ")"                              ' A°Bຳ
      strPatterns(21) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EAD(?<Final>" & strFinalPattern & ")"               ' A°Bອ
      strPatterns(22) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB4(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"     ' A'°B
      strPatterns(23) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB5(?<Tone>" & strTonePattern & ")(?<Final>" & strFinalPattern & "?)"     ' A'°B
      strPatterns(24) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0E8D"                                   ' A'°Bຳ
      strPatterns(25) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0EBD\u0EB0"                      ' A'°Bເອ
      strPatterns(26) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0EBD(?<Final>" & strFinalPattern & ")"              ' AB°ຽ
      strPatterns(27) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0E8D"                             ' A'°ຳ
      strPatterns(28) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0EBD"                               ' A'°ຽ
      strPatterns(29) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EBD(?<Final>" & strFinalPattern & ")"                ' A°B'ຽ
      strPatterns(30) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB6(?<Tone>" & strTonePattern & ")\u0EAD(?<Final>" & strFinalPattern & "?)"      ' A'°B°Bອ
      strPatterns(31) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EB7(?<Tone>" & strTonePattern & ")\u0EAD(?<Final>" & strFinalPattern & "?)"      ' A'°B°Bອ
      strPatterns(32) = "^(?<Initial>" & strInitial1Pattern & ")\u0EBB(?<Tone>" & strTonePattern & ")\u0EA7\u0EB0"                               ' AຯBວະ
      strPatterns(33) = "^(?<Initial>" & strInitial1Pattern & ")\u0EB1(?<Tone>" & strTonePattern & ")\u0EA7(?<Final>" & strFinalPattern & ")"          ' A°Bວ
      strPatterns(34) = "^(?<Initial>" & strInitial1Pattern & ")\u0EBB(?<Tone>" & strTonePattern & ")\u0EA7"                                   ' AຯBວ
      strPatterns(35) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EA7(?<Final>" & strFinalPattern & ")"            ' A°Bວ
      strPatterns(36) = "^\u0EC4(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")"                                   ' pattern for -ai
      strPatterns(37) = "^\u0EC3(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")"                                   ' pattern for -ai
      strPatterns(38) = "^\u0EC0(?<Initial>" & strInitial1Pattern & ")\u0EBB(?<Tone>" & strTonePattern & ")\u0EB2"                                     ' pattern for -ao
      strPatterns(MAXPATTERN) = "^(?<Initial>" & strInitial1Pattern & ")(?<Tone>" & strTonePattern & ")\u0EB3"                                  ' pattern for -am

      Dim i As UInteger
      ' Create Sort Patterns
      For i = 0 To (strPatterns.Length - 1)
        strPatterns(i) += "(?<Extra>" & strExtra & "?)"
        SortPatterns(i) = New System.Text.RegularExpressions.Regex(strPatterns(i))
      Next i

End Sub

' Read fonts and substitutions, used while initializing
' entries are set as a sorted array which can be accessed by Fonts Name, or ID
Function ReadFonts()


    Dim SF As OleDb.OleDbCommand
    Dim DBFont As OleDb.OleDbConnection
    Dim i, NumFonts As Integer
    Dim FontEntries As OleDb.OleDbDataReader
    ReadFonts = False
    ' error - bad database file - can't open, wrong format, etc.
    On Error GoTo ReadError

    DBFont = ConnectCyteNexDatabase()


    DBFont.Open()
    SF = New OleDb.OleDbCommand("SELECT Count(*) FROM Fonts", DBFont)

    NumFonts = CInt(SF.ExecuteScalar())
    Dim AllFonts(NumFonts) As FontEntry
    SF.CommandText = "SELECT * FROM Fonts"
    FontEntries = SF.ExecuteReader
    i = 0

    Do While FontEntries.Read

      AllFonts(i) = New FontEntry

      With AllFonts(i)
        .FontName = FontEntries.GetString(1)  ' Should be FontName
        .CodeID = CStr(FontEntries.GetValue(2))  ' Should be CodeID
                .Scale = CSng(FontEntries.GetValue(3))
        .Substitute = FontEntries.GetString(4)
      End With

      i += 1

    Loop
    Declarations.AllFonts = AllFonts

    ReadFonts = True
        
ReadError:

    If Not IsNothing(FontEntries) Then FontEntries.Close()
    If Not IsNothing(DBFont) Then DBFont.Close() : DBFont.Dispose()
End Function

' Exit CyteNex normally;
' this is only to be called in response to a shell command
Sub ExitBrireLor()

      Dim garbage As Integer
      Dim Command(2) As Short, Reply(2) As Short

      Command(0) = -1
      CallNamedPipe(MyPipe, Command, 4, Reply, 4, garbage, 10000)

      EnableMapping(0)

      objLaoKeyMutex.ReleaseMutex()
      objLaoKeyMutex.Dispose()

      objCyteNexMutex.ReleaseMutex()
      objCyteNexMutex.Dispose()

      BrireLor.LaoIcon.Dispose()
      System.Environment.[Exit](0)

  End Sub

Public Function AlreadyExecuting() As Boolean
Dim MustCreate As Boolean
Dim AB As System.Threading.AbandonedMutexException

  AlreadyExecuting = True

  ' Mark this instance as the one running system wide and application level.
  ' If the application is running already, the call to create mutex will block until the 
  ' first instance closes the mutex - in that case fall out.
  Try
    objCyteNexMutex = New System.Threading.Mutex(True, "BrireLor Executing", MustCreate)
  Catch AB
    MustCreate = True
  End Try
  If Not MustCreate Then Exit Function

  ' Same Logic for the LaoKey object. Since this is running in the same application, it should not
  ' have to check the same mutex four times, so implement a new global variable for this shared 
  ' program component
  Try
    objLaoKeyMutex = New System.Threading.Mutex(True, "LaoKey Executing", MustCreate)
  Catch AB
    MustCreate = True
  End Try
  If MustCreate Then
    AlreadyExecuting = False
  Else
    MsgBox("You must terminate any earlier version of CyteNex for Windows before starting BrireLor.", MsgBoxStyle.Critical, MYCAPTION)
  End If
End Function

Function GetLaoKeyState() As Integer
    GetLaoKeyState = -1
    On Error Resume Next

  ' use the new LaoKey component

    GetLaoKeyState = GetState()

End Function

Function SetLaoKeyState(ByVal Value As Integer, ByVal Mask As Integer) As Integer
    SetLaoKeyState = -1
    On Error Resume Next

    ' use the new LaoKey component

    SetLaoKeyState = SetState(Value, Mask)

End Function

Function GetSetting(ByVal Section As String, ByVal Key As String, ByVal dflt As String, Optional ByVal HKXX As Integer = 2) As Object

    Dim Reg As RegistryKey = Nothing
    GetSetting = dflt


    Dim RegKey As RegistryKey = RootKey(HKXX).OpenSubKey("SOFTWARE")

    If Section <> "" Then Section = "\" & Section

    If Not IsNothing(RegKey) Then

        Reg = RegKey.OpenSubKey("LSWin\BrireLor" & Section)

        If Not IsNothing(Reg) Then
            GetSetting = Reg.GetValue(Key, dflt)

            Reg.Close()
        End If

        RegKey.Close()
    End If
End Function

Function RootKey(ByVal HKXX As Integer) As RegistryKey

    If HKXX = HKLM Then
        RootKey = My.Computer.Registry.LocalMachine
    Else
        RootKey = My.Computer.Registry.CurrentUser
    End If
End Function

Sub SaveSetting(ByVal Section As String, ByVal Key As String, ByVal Value As String, Optional ByVal HKXX As Integer = 2)

  If Section <> "" Then Section = "\" & Section
  Dim Reg As RegistryKey = RootKey(HKXX).CreateSubKey("Software\LSWin\BrireLor" & Section)
  Reg.SetValue(Key, Value)
  Reg.Close()

End Sub

Sub RemoveSetting(ByVal Section As String, ByVal Key As String, Optional ByVal HKXX As Integer = 2)
    Dim Reg As RegistryKey

    If Section <> "" Then Section = "\" & Section

    Try
        Reg = RootKey(HKXX).CreateSubKey("Software\LSWin\BrireLor" & Section)
    Catch
        Exit Sub
    End Try

    Try
        Reg.DeleteValue(Key)
    Catch
    End Try

  Reg.Close()
End Sub

Public Function InstallationPath() As String
  InstallationPath = CStr(GetSetting("", "InstallPath", "", HKLM))
End Function

Function CommonDataPath() As String
    CommonDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BrireLor"
End Function

Public Function ConnectCyteNexDatabase(Optional ByVal ThaiLao As Boolean = False) As OleDb.OleDbConnection

Dim DBCyteNex As OleDb.OleDbConnection
Dim DBFile, DBPassword As String

  Try
    If ThaiLao Then
        DBFile = CommonDataPath() & "\ThaiLao8.mdb"
    Else
        DBFile = CommonDataPath() & "\BrireLor.mdb"
    End If
    'Password for Access DBs
    DBPassword = GetDatabasePassword()

    DBCyteNex = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OleDb.4.0;Data Source=" & DBFile & "; Jet OLEDB:Database Password=" & DBPassword & ";")
  Catch ex As Exception

    MsgBox("Can't open Lao reference database! Re-install BrireLor", MsgBoxStyle.Critical, MYCAPTION)

    Return Nothing
  End Try
    Return DBCyteNex
End Function

Public Function WordListFilter(ByVal ListOptions As Integer) As String
  Select Case ListOptions
    Case 0
      WordListFilter = "(False)"
    Case 1
      WordListFilter = "((oldsp=False) AND (custom=False))"
    Case 2
      WordListFilter = "(custom=True)"
    Case 3
      WordListFilter = "(oldsp=False)"
    Case 4
      WordListFilter = "((oldsp=True) AND (custom=False))"
    Case 5
      WordListFilter = "(custom=False)"
    Case 6
      WordListFilter = "(oldsp=True)"
    Case 7
      WordListFilter = "(True)"
    Case Else
      WordListFilter = "(True)"
  End Select
End Function

Private Function GetDatabasePassword() As String
Dim CodeValue As Integer
Dim DBPassword As String
Dim PasswordLength As Integer

  DBPassword = ""
  Rnd(-0.051413)

  For PasswordLength = 1 To 12
    CodeValue = 62 * Rnd()

    Select Case CodeValue
      Case Is < 10
        DBPassword &= Chr(48 + CodeValue)
      Case Is < 36
        DBPassword &= Chr(55 + CodeValue)
      Case Else
        DBPassword &= Chr(61 + CodeValue)
    End Select
  Next
  Return DBPassword
End Function
End Module
