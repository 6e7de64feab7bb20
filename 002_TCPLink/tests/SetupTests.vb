Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' TCPLink's Setup dialog port check and the InDesign script install's lookups.
''' </summary>
Public Class SetupTests

    <Fact>
    Public Sub PortBoxIsChecked()
        ' 56100 is the saved port that the box is set back to whenever validation cancels, as the
        ' expected after values show.
        TCPControl.SaveDefaultTCPPort(56100)
        Dim config As New TCPConfig
        config.Show()
        Try
            ' Each row gives the typed text, the button DialogAnswer will press (empty where no
            ' dialog is expected), whether validation must cancel and the text left afterwards:
            ' 56200 passes silently, 80, empty and 70000 draw one OK message, and 20000 draws a
            ' question where No restores 56100 and Yes keeps 20000.
            For Each t In {New With {.text = "56200", .answer = "", .cancel = False, .after = "56200"},
                           New With {.text = "80", .answer = "OK", .cancel = True, .after = "56100"},
                           New With {.text = "20000", .answer = "No", .cancel = True, .after = "56100"},
                           New With {.text = "20000", .answer = "Yes", .cancel = False, .after = "20000"},
                           New With {.text = "", .answer = "OK", .cancel = True, .after = "56100"},
                           New With {.text = "70000", .answer = "OK", .cancel = True, .after = "56100"}}
                config.mtbPort.Text = t.text
                ' The handler is called directly with an event whose IsValidInput is True, so only
                ' its own port checks decide Cancel.
                Dim e As New TypeValidationEventArgs(GetType(Integer), True, Nothing, "")
                Using answer As New DialogAnswer(Nothing, t.answer)
                    ' CallPrivate is given the handler's name as a string, so renaming
                    ' mtbPort_TypeValidationCompleted breaks this test at run time, not at compile
                    ' time.
                    DialogAnswer.CallPrivate(config, "mtbPort_TypeValidationCompleted", config.mtbPort, e)
                    ' Captions collects one entry per dialog shown while the DialogAnswer is in
                    ' scope, so the count is one when an answer was planned and zero otherwise.
                    Assert.Equal(If(t.answer = "", 0, 1), answer.Captions.Count)
                End Using
                Assert.Equal(t.cancel, e.Cancel)
                Assert.Equal(t.after, config.mtbPort.Text)
            Next
        Finally
            config.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExitAsksFirst()
        Dim link As New Global.TCPLink.TCPLink
        Using answer As New DialogAnswer(Nothing, "No")
            ' The form is only disposed when Exit is confirmed: No leaves it open, Yes closes it.
            DialogAnswer.CallPrivate(link, "ExitItem_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.False(link.IsDisposed)
        Using answer As New DialogAnswer(Nothing, "Yes")
            DialogAnswer.CallPrivate(link, "ExitItem_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.True(link.IsDisposed)
    End Sub

    <Fact>
    Public Sub ScriptsAreCurrentOnlyWhenBothAreAsNew()
        ' The trailing slash lets file names be appended with a plain &.
        Dim src As String = IO.Path.Combine(IO.Path.GetTempPath(), "src" & Guid.NewGuid.ToString("N")) & "/"
        Dim dest As String = IO.Path.Combine(IO.Path.GetTempPath(), "dest" & Guid.NewGuid.ToString("N")) & "/"
        IO.Directory.CreateDirectory(src) : IO.Directory.CreateDirectory(dest)
        Dim stamp As New DateTime(2026, 1, 2, 3, 4, 5)
        For Each f In {"a.jsx", "b.jsx"}
            IO.File.WriteAllText(src & f, f)
            IO.File.SetLastWriteTime(src & f, stamp)
        Next
        Assert.False(InstallScript.ScriptsCurrent(src, dest, "a.jsx", "b.jsx"))
        IO.File.Copy(src & "a.jsx", dest & "a.jsx")
        IO.File.Copy(src & "b.jsx", dest & "b.jsx")
        ' Both copies get the source's exact write time, the one case below that counts as
        ' current.
        IO.File.SetLastWriteTime(dest & "a.jsx", stamp)
        IO.File.SetLastWriteTime(dest & "b.jsx", stamp)
        Assert.True(InstallScript.ScriptsCurrent(src, dest, "a.jsx", "b.jsx"))
        ' One copy a minute older than its source is enough to make the pair not current.
        IO.File.SetLastWriteTime(dest & "b.jsx", stamp.AddMinutes(-1))
        Assert.False(InstallScript.ScriptsCurrent(src, dest, "a.jsx", "b.jsx"))
    End Sub

    <Fact>
    Public Sub FindsTheScriptFolderOfAnInDesignVersion()
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim exeDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "id" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(exeDir)
        IO.File.WriteAllText(exeDir & "/InDesign.exe", "")
        ' A made-up CLSID whose LocalServer32 default value is the fake InDesign.exe; FindPath is
        ' given that key and the version number.
        Dim key As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\{TEST-INDESIGN}\LocalServer32")
        key.SetValue("", exeDir & "/InDesign.exe")
        key.Close()
        Dim version As String = appData & "\Adobe\InDesign\Version 97.0"
        Try
            ' Nothing there yet, then the folder beside the executable.
            Assert.Equal("", InstallScript.FindPath("CLSID\{TEST-INDESIGN}", "97.0"))
            IO.Directory.CreateDirectory(exeDir & "/Presets/Scripts")
            ' Although the executable path was registered with a forward slash, the answer is the
            ' executable's folder joined with backslashes.
            Assert.Equal(exeDir & "\Presets\Scripts", InstallScript.FindPath("CLSID\{TEST-INDESIGN}", "97.0"))
            ' The locale folder, then the version's Scripts folder, then its Scripts Panel.
            IO.Directory.CreateDirectory(version & "\en_US\Scripts")
            Assert.Equal(version & "\en_US\Scripts", InstallScript.FindPath("CLSID\{TEST-INDESIGN}", "97.0"))
            IO.Directory.CreateDirectory(version & "\Scripts")
            Assert.Equal(version & "\Scripts", InstallScript.FindPath("CLSID\{TEST-INDESIGN}", "97.0"))
            IO.Directory.CreateDirectory(version & "\Scripts\Scripts Panel")
            ' Each folder created wins over the one before, so with all of them present the
            ' Scripts Panel folder is the answer.
            Assert.Equal(version & "\Scripts\Scripts Panel", InstallScript.FindPath("CLSID\{TEST-INDESIGN}", "97.0"))
        Finally
            ' Cleanup runs even when an assertion fails, removing the fake key, the version folder
            ' under ApplicationData and the fake executable folder.
            Registry.ClassesRoot.DeleteSubKeyTree("CLSID\{TEST-INDESIGN}")
            IO.Directory.Delete(version, True)
            IO.Directory.Delete(exeDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub InstallPathPrefersTheWow6432Key()
        Dim native As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\LSWin\BrireLor")
        ' The existing InstallPath is kept so that Finally can put it back, or delete the value if
        ' there was none.
        Dim saved As Object = native.GetValue("InstallPath")
        Try
            native.SetValue("InstallPath", "/opt/native/")
            Assert.Equal("/opt/native/", InstallScript.BrireLorInstallPath())
            Dim wow As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Wow6432Node\LSWin\BrireLor")
            wow.SetValue("InstallPath", "/opt/wow/")
            wow.Close()
            ' Once the Wow6432Node key holds InstallPath, its value is returned in place of the
            ' native key's.
            Assert.Equal("/opt/wow/", InstallScript.BrireLorInstallPath())
        Finally
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Wow6432Node\LSWin")
            If saved Is Nothing Then native.DeleteValue("InstallPath") Else native.SetValue("InstallPath", saved)
            native.Close()
        End Try
    End Sub

End Class
