' Copies the add-in's .jsx scripts from this program's install folder into the script folders of
' installed versions of the host application. InstallInDesignScript drives the work.
' BrireLorInstallPath finds the source folder, and ScriptPath and FindPath resolve each version's
' target folder from the registry and the file system. ScriptsCurrent skips targets that are
' already up to date. CopyScript runs xcopy, first normally and then elevated once the user
' agrees.
Imports Microsoft.Win32
Imports System.IO

Module InstallScript

    Const InstallCaption As String = "Installing Lao Add-In for InDesign"

    Public Sub InstallInDesignScript(Interactive As Boolean)
        ' These arrays are parallel, so entry Idx of one pairs with entry Idx of the other. Their
        ' order decides which detected folder becomes the default.
        Dim IDSuffix() As String = {"CC 2014", "CC", "CS6", "CS5.5", "CS5", "CS4", "CS3", "CS2", "CS"}
        Dim IDVersion() As String = {"10.0", "9.0", "8.0", "7.5", "7.0", "6.0", "5.0", "4.0", "3.0"}
        Dim IDPath(9) As String
        Dim InstallSource, Script1, Script2, ScriptPattern As String
        Dim SourceExists As Boolean
        Dim InstallFolder As String
        Dim Idx As Integer

        InstallSource = BrireLorInstallPath()
        Script1 = "BrireLor.jsx"
        Script2 = "BrireLorMenu.jsx"
        ScriptPattern = InstallSource & "BrireLor*.jsx"
        ' The source path is used as a bare prefix, so it must end with a separator for these
        ' checks to find the files.
        SourceExists = (File.Exists(InstallSource & Script1)) And (File.Exists(InstallSource & Script2))
        If Not SourceExists Then
            If Interactive Then
                MsgBox("The Lao Add-In for InDesign scripts are not installed.  Please re-install or upgrade to BrireLor Build 8.2.0 or later.", MsgBoxStyle.Exclamation)
            End If
            Return
        End If

        InstallFolder = ""
        ' Each version's folder is recorded, or "" when none is found, and the first non-empty one
        ' becomes the default. If only the third pair resolves, InstallFolder takes that path.
        For Idx = 0 To UBound(IDSuffix)
            IDPath(Idx) = ScriptPath(IDSuffix(Idx), IDVersion(Idx))
            If InstallFolder = "" Then InstallFolder = IDPath(Idx)
        Next Idx
        If InstallFolder = "" And Not Interactive Then
            Return  ' no scripts dir exists, no scripts selected, no action needed
        End If

        If Interactive Then
            ' Browse for scripts dir however you like and then:
            Dim sfdlg As New FolderBrowserDialog
            sfdlg.Description = "Select the folder where you want to copy scripts for the LaoAddIn for InDesign"
            ' The dialog can only show the suggested path if the root folder contains it. "Program
            ' Files (x86)" is tested first because it also contains "Program Files".
            If InstallFolder.Contains("Program Files (x86)") Then
                sfdlg.RootFolder = Environment.SpecialFolder.ProgramFilesX86
            ElseIf InstallFolder.Contains("Program Files") Then
                sfdlg.RootFolder = Environment.SpecialFolder.ProgramFiles
            Else
                sfdlg.RootFolder = Environment.SpecialFolder.ApplicationData
            End If
            sfdlg.SelectedPath = InstallFolder
            If sfdlg.ShowDialog() = DialogResult.OK Then
                InstallFolder = sfdlg.SelectedPath
                ' Script names are appended directly to this folder, so it must end with a
                ' backslash.
                If Right(InstallFolder, 1) <> "\" Then InstallFolder = InstallFolder & "\"
                If Not ScriptsCurrent(InstallSource, InstallFolder, Script1, Script2) Then
                    ' An ordinary copy is tried first. The user is asked before an elevated retry
                    ' only if that copy fails.
                    If Not CopyScript(ScriptPattern, InstallFolder) Then
                        If MsgBox("Copy Lao Add-In scripts to " & InstallFolder & "?", MsgBoxStyle.YesNo, InstallCaption) = MsgBoxResult.Yes Then
                            If Not CopyScript(ScriptPattern, InstallFolder, True) Then
                                MsgBox("Unable to copy scripts to " & InstallFolder, MsgBoxStyle.Exclamation, InstallCaption)
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Without a dialog, every detected folder is handled. Folders that are current, or
            ' that copy without elevation, cause no prompt.
            For Idx = 0 To UBound(IDSuffix)
                If Not (IDPath(Idx) = "") Then
                    If ScriptsCurrent(InstallSource, IDPath(Idx), Script1, Script2) Then Continue For
                    If CopyScript(ScriptPattern, IDPath(Idx)) Then Continue For
                    If MsgBox("Copy Lao Add-In scripts for InDesign " & IDSuffix(Idx) & "?", MsgBoxStyle.YesNo, InstallCaption) <> MsgBoxResult.Yes Then Continue For
                    If Not CopyScript(ScriptPattern, IDPath(Idx), True) Then
                        MsgBox("Unable to copy scripts for" & IDSuffix(Idx), MsgBoxStyle.Exclamation, InstallCaption)
                    End If
                End If
            Next Idx
        End If

    End Sub


    ''' <summary>
    ''' Returns True only when both scripts exist at the destination and neither source file has a
    ''' later timestamp. Both paths are joined by plain concatenation, so they need trailing
    ''' separators.
    ''' </summary>
    Public Function ScriptsCurrent(ByVal srcPath As String, ByVal destPath As String, ByVal script1 As String, ByVal script2 As String) As Boolean

        If Not File.Exists(destPath & script1) Then Return False
        If Not File.Exists(destPath & script2) Then Return False
        If FileDateTime(srcPath & script1) > FileDateTime(destPath & script1) Then Return False
        If FileDateTime(srcPath & script2) > FileDateTime(destPath & script2) Then Return False

        Return True

    End Function

    Public Function ScriptPath(suffix As String, idVersion As String) As String
        Dim regKey As String = "InDesign.Application." & suffix & "\CLSID"
        ' The default value of the ProgID's CLSID subkey is the class id. A missing key means that
        ' version is not registered, so "" is returned.
        Dim idKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(regKey)
        If idKey Is Nothing Then Return ""
        Dim Cls_id As String = "CLSID\" & idKey.GetValue("")
        idKey.Close()
        Dim Path As String = FindPath(Cls_id, idVersion)
        ' If the native view has no result, the Wow6432Node copy used for 32-bit registrations is
        ' searched.
        If "" = Path Then Path = FindPath("Wow6432Node\" & Cls_id, idVersion)
        Return Path
    End Function

    Public Function FindPath(appName As String, idVersion As String) As String
        ' The default value of LocalServer32 is the executable path. If no file exists there, the
        ' version is treated as not installed.
        Dim idKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(appName & "\LocalServer32")
        If idKey Is Nothing Then Return ""
        Dim appPath As String = idKey.GetValue("")
        idKey.Close()
        If Not File.Exists(appPath) Then Return ""
        Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Adobe\InDesign\Version " & idVersion
        If Not Directory.Exists(dir) Then
            ' try variant on versioning
            idVersion = CStr(CInt(idVersion)) & ".0"
            dir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Adobe\InDesign\Version " & idVersion
        End If
        ' "Scripts\Scripts Panel" is preferred over "Scripts". Both are then tried again under a
        ' locale subfolder.
        If Directory.Exists(dir) Then
            If Directory.Exists(dir & "\Scripts\Scripts Panel") Then Return dir & "\Scripts\Scripts Panel"
            If Directory.Exists(dir & "\Scripts") Then Return dir & "\Scripts"
            ' try including locale in path
            dir = dir & "\" & GetIDLocale(idVersion)
            If Directory.Exists(dir & "\Scripts\Scripts Panel") Then Return dir & "\Scripts\Scripts Panel"
            If Directory.Exists(dir & "\Scripts") Then Return dir & "\Scripts"
        End If
        ' When no per-user folder matches, the Presets\Scripts folder beside the executable is
        ' used.
        dir = Path.GetDirectoryName(appPath) & "\Presets\Scripts"
        If Directory.Exists(dir) Then Return dir
        Return ""
    End Function

    Public Function GetIDLocale(ByVal idVersion As String) As String
        Dim idKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Adobe\InDesign\" & idVersion)
        ' en_US is assumed when the version key is missing. If the key exists but lacks the value,
        ' GetValue returns Nothing.
        If idKey Is Nothing Then Return "en_US"
        Dim idLocale As String = idKey.GetValue("Installer Locale Setting")
        idKey.Close()
        Return idLocale
    End Function

    Public Function BrireLorInstallPath() As String
        ' The Wow6432Node view is checked before the native one. A missing key or value gives "".
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\LSWin\BrireLor")
        If IsNothing(regKey) Then regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\LSWin\BrireLor")
        If IsNothing(regKey) Then Return ""
        Dim PathStr As String = regKey.GetValue("InstallPath", "")
        regKey.Close()
        Return PathStr
    End Function

    Public Function CopyScript(ByVal srcPath As String, ByVal destPath As String, Optional admin As Boolean = False) As Boolean
        ' /D copies only files newer than those at the destination, and /Y overwrites without
        ' prompting.
        Dim CopyArgs As String = Quoted(srcPath) & " " & Quoted(destPath) & " /D /Y"

        Dim myProcess As New Process()
        Dim myProcessStartInfo As New ProcessStartInfo()

        Dim success As Boolean = True
        myProcessStartInfo.Arguments = CopyArgs
        myProcessStartInfo.FileName = "xcopy.exe"
        myProcess.StartInfo = myProcessStartInfo
        If admin Then
            myProcess.StartInfo.Verb = "runas"
        End If
        myProcessStartInfo.WindowStyle = ProcessWindowStyle.Minimized
        Try
            myProcess.Start()
            myProcess.WaitForExit()
            ' A nonzero exit code counts as failure, and so does any exception while starting or
            ' waiting.
            If myProcess.ExitCode Then
                success = False
            End If
        Catch
            success = False
        End Try
        myProcess.Dispose()
        Return success
    End Function

    Public Function Quoted(ByVal s As String) As String
        ' A trailing backslash is doubled so that it does not escape the closing quote.
        If s.EndsWith("\") Then s &= "\"
        ' For example, C:\Scripts\ becomes C:\Scripts\\ wrapped in quotes.
        Return """" & s & """"
    End Function
End Module
