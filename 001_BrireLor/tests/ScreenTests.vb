Imports System.Reflection

''' <summary>
''' The tray menu's state and the screens it opens, through their own handlers.
''' </summary>
<Collection("BrireLor")>
Public Class ScreenTests

    ''' <summary>
    ''' Runs the tray switches through the server's own methods, and after each one checks the key
    ''' state bits and the tray icon's text and check mark.
    ''' </summary>
    <Fact>
    Public Sub LaoAndWrapSwitchesSetStateAndTray()
        ' The key state is shared by every test in the collection, so it is restored in Finally.
        Dim prior As Integer = Initialization.GetLaoKeyState()
        Try
            Initialization.Options.Unicode = True
            Initialization.Options.Phonetic = False
            Setup.Server.LaoOn(True)
            Setup.Server.EnableBreaks(True)
            ' With Unicode set and both Lao and breaks on, the low three bits read 7; the other
            ' bits are masked off.
            Assert.Equal(1 Or 2 Or 4, Initialization.GetLaoKeyState() And 7)
            ' UpdateTaskbarMenu is private and is what refreshes the icon text and the menu check,
            ' so it is invoked before each look at them.
            DialogAnswer.CallPrivate(Setup.Server, "UpdateTaskbarMenu")
            Assert.Equal("Lao typewriter input (Unicode wrapped)", Setup.Server.LaoIcon.Text)
            Assert.True(Setup.Server.LaoOnOffMenuItem.Checked)
            ' Toggling clears only the Lao bit, which is why the check masks with 1.
            Setup.Server.ToggleLaoOnOff()
            Assert.Equal(0, Initialization.GetLaoKeyState() And 1)
            DialogAnswer.CallPrivate(Setup.Server, "UpdateTaskbarMenu")
            Assert.Equal("CyteNex 8 - Lao input off", Setup.Server.LaoIcon.Text)
            Assert.False(Setup.Server.LaoOnOffMenuItem.Checked)
            ' Phonetic on is saved and sets its bit.
            DialogAnswer.CallPrivate(Setup.Server, "PhoneticOnOffMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(16, Initialization.GetLaoKeyState() And 16)
            Dim saved As New Settings
            saved.Load()
            Assert.True(saved.Phonetic)
            DialogAnswer.CallPrivate(Setup.Server, "PhoneticOnOffMenuItem_Click", Nothing, EventArgs.Empty)
        Finally
            Initialization.SetLaoKeyState(prior, 255)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsRoundTripAndClamps()
        Dim s As New Settings With {.Wrap = False, .Hyphenation = 2, .SortMethod = 2, .ThaiLaoSelection = 3, .Lao2000 = True, .UnicodeDefault = "Phetsarath OT"}
        s.Save()
        Dim back As New Settings
        back.Load()
        Assert.True(back = s)
        ' Save clamps what is out of range; Load falls back for stored values out of range.
        s.WordList = 9 : s.Hyphenation = 5 : s.SortMethod = 0 : s.ThaiLaoSelection = 7
        ' Save clamps the fields of s itself: WordList 9 becomes 6, Hyphenation 5 becomes 0, and
        ' SortMethod 0 and ThaiLaoSelection 7 both become 1.
        s.Save()
        Assert.Equal(New Integer() {6, 0, 1, 1}, New Integer() {s.WordList, s.Hyphenation, s.SortMethod, s.ThaiLaoSelection})
        ' Writing raw values past Save tests Load's own fallback, which turns WordLists 9 into 3
        ' rather than Save's 6.
        Initialization.SaveSetting("SpellingCorrection", "WordLists", "9")
        Initialization.SaveSetting("Romanization", "Font", "Arial")
        back.Load()
        Assert.Equal(3, back.WordList)
        Assert.Equal({"Arial", "Tahoma", "Tahoma", "Tahoma"}, back.RomanFont)
        ' Defaults are saved and reloaded into Options so that later tests see no changed setting.
        Dim defaults As New Settings
        defaults.Save()
        Initialization.Options.Load()
    End Sub

    <Fact>
    Public Sub HotkeyRefusals()
        ' Shown modeless, the dialog lets the test set its fields and call OK_Button_Click
        ' directly; the modal refusal messages it opens are answered by DialogAnswer.
        Dim dialog As New AdvancedSettingsDialog
        dialog.Show()
        Try
            Dim hotkey As ComboBox = DialogAnswer.Field(Of ComboBox)(dialog, "_cbHotkey")
            Dim ctrl As CheckBox = DialogAnswer.Field(Of CheckBox)(dialog, "_xbCtrl1")
            Dim alt As CheckBox = DialogAnswer.Field(Of CheckBox)(dialog, "_xbAlt1")
            ' Ctrl+Pause, then a letter without Ctrl or Alt: refused, the hotkey stays.
            Using answer As New DialogAnswer(Nothing, "OK", "OK")
                hotkey.SelectedIndex = 0 : ctrl.Checked = True : alt.Checked = False
                DialogAnswer.CallPrivate(dialog, "OK_Button_Click", Nothing, EventArgs.Empty)
                hotkey.SelectedItem = "K" : ctrl.Checked = False
                DialogAnswer.CallPrivate(dialog, "OK_Button_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, answer.Captions.Count)
            End Using
            ' Neither refused choice is stored, so the hotkey keeps its value of 19.
            Assert.Equal(19UI, Initialization.Options.Hotkey)
            ' Ctrl+K is taken.
            ctrl.Checked = True
            DialogAnswer.CallPrivate(dialog, "OK_Button_Click", Nothing, EventArgs.Empty)
            ' The accepted hotkey holds the Ctrl flag &H20000 together with the code &H4B of K.
            Assert.Equal(CUInt(&H20000 Or &H4B), Initialization.Options.Hotkey)
        Finally
            Dim defaults As New Settings
            defaults.Save()
            Initialization.Options.Load()
            dialog.Dispose()
        End Try
    End Sub

End Class
