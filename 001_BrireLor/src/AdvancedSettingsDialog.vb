''' <summary>
''' Dialog that edits the advanced program settings held in the shared Options object. Load reads
''' the stored settings, keeps a clone in OldOptions and the starting hotkey in OldHotKey, and
''' mirrors each setting into the controls. OK writes the controls back into Options and checks the
''' hotkey combination; a rejected combination returns early with the dialog still open. Otherwise
''' OK saves if anything differs from the clone, rereads the dictionary only when the sort order
''' changed, and closes. The romanization radios and the roman font box write into Options at once,
''' Cancel puts the clone back, and every close runs FormClosing, which saves whatever Options
''' holds.
''' </summary>
Public Class AdvancedSettingsDialog

    ''' <summary>
    ''' Snapshot taken in Load; Cancel restores it, and OK compares against it to decide whether to
    ''' save and whether to reread the dictionary.
    ''' </summary>
    Dim OldOptions As Settings
    ''' <summary>
    ''' Hotkey as it was at Load, so SetHotkey is called only when the combination really changes.
    ''' </summary>
    Dim OldHotKey As Integer


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim newkey As Integer

        'hyphenation
        If NoBreaks.Checked Then
            Options.Hyphenation = Global.BrireLor.Hyphenation.NONE
        ElseIf HiddenBreaks.Checked Then
            Options.Hyphenation = Global.BrireLor.Hyphenation.HIDDEN
        Else
            Options.Hyphenation = Global.BrireLor.Hyphenation.VISIBLE
        End If

        'Lao switch hotkey
        If cbHotkey.SelectedIndex >= LBound(Keycode, 1) And cbHotkey.SelectedIndex <= UBound(Keycode, 1) Then
            newkey = Keycode(cbHotkey.SelectedIndex)
            ' Exit Sub leaves the dialog open so the user can pick another key; the hyphenation
            ' change is undone, so that a close by the title bar does not save half the settings.
            If newkey = VK.PAUSE Then
                ' Pause is rejected only with Ctrl or Alt; Pause alone or with Shift is accepted.
                If xbAlt1.Checked Or xbCtrl1.Checked Then
                    MsgBox("Control+Pause and Alt+Pause cannot be used as a language-switching hotkey. Please select another key combination", MsgBoxStyle.Exclamation, MYCAPTION)
                    Options.Hyphenation = OldOptions.Hyphenation
                    Exit Sub
                End If
            ElseIf cbHotkey.SelectedIndex > 11 Then
                If Not (xbAlt1.Checked Or xbCtrl1.Checked) Then
                    MsgBox("[Control] and/or [Alt] must be used when a printable keyboard character is selected as a hotkey.", MsgBoxStyle.Exclamation, MYCAPTION)
                    Options.Hyphenation = OldOptions.Hyphenation
                    Exit Sub
                End If
            End If
            ' Modifier flags are ORed onto the key code, so one Integer holds the whole
            ' combination; Load splits it apart again with And.
            If xbAlt1.Checked Then newkey = newkey Or HK_ALT
            If xbCtrl1.Checked Then newkey = newkey Or HK_CTRL
            If xbShift1.Checked Then newkey = newkey Or HK_SHIFT

            Options.Hotkey = newkey
            ' Only a changed combination is re-registered.
            If newkey <> OldHotKey Then SetHotkey(newkey)
        Else
            'do nothing- not a valid key
        End If

        'sorting sequence
        If rbIFVT.Checked Then
            Options.SortMethod = LaoDictionary.SortMethods.IFVT
        ElseIf rbIVFT.Checked Then
            Options.SortMethod = LaoDictionary.SortMethods.IVFT
        Else
            ' Any other state falls back to IFVT, the same default Load uses.
            Options.SortMethod = LaoDictionary.SortMethods.IFVT
        End If

        'Thai to Lao word selection
        If rbTLBest.Checked Then
            Options.ThaiLaoSelection = Lao_Activator.ThaiLaoSelections.Best
        ElseIf rbTLDefault.Checked Then
            Options.ThaiLaoSelection = Lao_Activator.ThaiLaoSelections.Default_OK
        ElseIf rbTLInsertAll.Checked Then
            Options.ThaiLaoSelection = Lao_Activator.ThaiLaoSelections.InsertAll
        ElseIf rbTLNone.Checked Then
            Options.ThaiLaoSelection = Lao_Activator.ThaiLaoSelections.None
        Else
            Options.ThaiLaoSelection = Lao_Activator.ThaiLaoSelections.Best
        End If


        Options.HideSplash = xbHideSplash.Checked

        'old codes
        Options.Lao95 = rbS95.Checked
        Options.Lao2000 = rbS2000.Checked
        ' The zero-width-space option applies only with the Lao95 or Lao2000 encodings; with
        ' standard Lao it is always stored as False, whatever the checkbox shows.
        If rbS95.Checked Or rbS2000.Checked Then
            Options.UseZWSP = xbOldZWSP.Checked
        Else
            Options.UseZWSP = False
        End If

        'save updated settings and re-setup objects if necessary
        If Options <> OldOptions Then Options.Save()
        ' Rereading is needed only for the sort order, because the dictionary is read in that
        ' sequence.
        If Options.SortMethod <> OldOptions.SortMethod Then LaoDictionary.Read()

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'restore old options and exit
        Options = OldOptions
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Advanced_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether by OK, Cancel or the title bar, so Options at that moment
        ' is what gets stored.
        Options.Save()
    End Sub

    Private Sub Advanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reloads from storage before the clone, so the snapshot matches the saved state, not any
        ' unsaved in-memory edits.
        Options.Load()
        OldOptions = Options.Clone
        OldHotKey = Options.Hotkey

        'hyphenation
        Select Case Options.Hyphenation
            Case Global.BrireLor.Hyphenation.NONE : NoBreaks.Checked = True
            Case Global.BrireLor.Hyphenation.HIDDEN : HiddenBreaks.Checked = True
            Case Global.BrireLor.Hyphenation.VISIBLE : VisibleBreaks.Checked = True
            Case Else : NoBreaks.Checked = True
        End Select

        'Lao language switch hotkey
        cbHotkey.Items.AddRange(Keylist)
        ' And with a flag gives zero or the flag value, which converts to False or True for
        ' Checked.
        xbAlt1.Checked = Options.Hotkey And HK_ALT
        xbCtrl1.Checked = Options.Hotkey And HK_CTRL
        xbShift1.Checked = Options.Hotkey And HK_SHIFT
        ' Keeps the low 16 bits of the stored hotkey and looks them up in Keycode. A value not in
        ' the table gives -1, leaving no key selected, so OK will skip the hotkey block.
        cbHotkey.SelectedIndex = Array.IndexOf(Keycode, CInt(Options.Hotkey And &HFFFF))

        'sorting sequence
        Select Case Options.SortMethod
            Case LaoDictionary.SortMethods.IFVT
                rbIFVT.Checked = True
                rbIVFT.Checked = False
            Case LaoDictionary.SortMethods.IVFT
                rbIFVT.Checked = False
                rbIVFT.Checked = True
            Case Else 'Default to IFVT
                rbIFVT.Checked = True
                rbIVFT.Checked = False
        End Select

        'romanization
        SetRomRadio(Options.Romanization)

        'splash
        If Info.Visible Then
            ' While Info is visible the splash checkbox is hidden and unchecked, so OK stores
            ' HideSplash as False.
            xbHideSplash.Visible = False
            xbHideSplash.Checked = False
        Else
            xbHideSplash.Checked = Options.HideSplash
            xbHideSplash.Enabled = True
        End If

        'thai to lao word selection
        gbThaiLao.Enabled = True
        Select Case Options.ThaiLaoSelection
            Case Lao_Activator.ThaiLaoSelections.Best
                rbTLBest.Checked = True
            Case Lao_Activator.ThaiLaoSelections.Default_OK
                rbTLDefault.Checked = True
            Case Lao_Activator.ThaiLaoSelections.InsertAll
                rbTLInsertAll.Checked = True
            Case Lao_Activator.ThaiLaoSelections.None
                rbTLNone.Checked = True
            Case Else
                rbTLBest.Checked = True
        End Select

        'old codes
        If Options.Lao95 Then
            rbS95.Checked = True
        ElseIf Options.Lao2000 Then
            rbS2000.Checked = True
        Else
            rbSLao.Checked = True
        End If
        ' Same rule as in OK: the zero-width-space box is usable only with an old encoding.
        xbOldZWSP.Enabled = Options.Lao95 Or Options.Lao2000
        xbOldZWSP.Checked = (Options.Lao95 Or Options.Lao2000) And Options.UseZWSP

        'debugging
        xbLogging.Checked = Logging
        btnViewLog.Enabled = Not Logging


    End Sub


    ''' <summary>
    ''' nRom indexes both the radio array and Options.RomanFont. For example, 2 checks
    ''' rbRomPhonetic, unchecks the other three and shows RomanFont(2).
    ''' </summary>
    Private Sub SetRomRadio(ByVal nRom As Integer)
        Dim RomList As RadioButton()
        Dim x As Integer

        'set up array of controls
        ReDim RomList(3)
        RomList(0) = rbRomSimple
        RomList(1) = rbRomStrict
        RomList(2) = rbRomPhonetic
        RomList(3) = rbRomUser

        'set the proper one and the romanize font
        Options.Romanization = nRom
        ' Unchecked radios also raise CheckedChanged, but their handlers act only when Checked is
        ' True, so no further call follows.
        For x = 0 To RomList.Length - 1
            RomList(x).Checked = (x = nRom)
        Next

        tbRomanFont.Text = Options.RomanFont(nRom)
    End Sub

    Private Sub tbRomanFont_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbRomanFont.MouseDoubleClick
        With RomanTextFontDialog
            .AllowScriptChange = False
            .AllowSimulations = False
            .AllowVectorFonts = False
            .AllowVerticalFonts = False
            ' MinSize and MaxSize are both 12, so only the face can be chosen; only .Font.Name is
            ' kept.
            .MaxSize = 12
            .MinSize = 12
            .ShowApply = False
            .ShowColor = False
            .ShowEffects = False
            .ShowHelp = False
            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' The font is stored for the currently selected romanization scheme only; each
                ' scheme keeps its own font name.
                Options.RomanFont(Options.Romanization) = .Font.Name
                tbRomanFont.Text = .Font.Name
            End If
        End With


    End Sub

    Private Sub rbRomSimple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRomSimple.CheckedChanged
        If rbRomSimple.Checked Then SetRomRadio(0)
    End Sub

    Private Sub rbRomStrict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRomStrict.CheckedChanged
        If rbRomStrict.Checked Then SetRomRadio(1)
    End Sub

    Private Sub rbRomPhonetic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRomPhonetic.CheckedChanged
        If rbRomPhonetic.Checked Then SetRomRadio(2)
    End Sub

    Private Sub rbRomUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRomUser.CheckedChanged
        If rbRomUser.Checked Then SetRomRadio(3)
    End Sub

    Private Sub RomanTextFontDialog_Apply(ByVal sender As Object, ByVal e As System.EventArgs) Handles RomanTextFontDialog.Apply
        'stubbed out currently
    End Sub

    Private Sub xbLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xbLogging.Click
        Dim LogPath As String

        If xbLogging.Checked Then
            ' The Debugging/Path setting, defaulting to BrireLor.log in the temp folder.
            LogPath = GetSetting("Debugging", "Path", IO.Path.GetTempPath() & "BrireLor.log", HKCU)
            EnableDebugging(True, LogPath)
            Logging = True
            ' The View Log button is enabled only while logging is off, as in Load.
            btnViewLog.Enabled = False
        Else
            ' No log path is needed when turning logging off, so a placeholder string is passed.
            EnableDebugging(False, CStr(1))
            Logging = False
            btnViewLog.Enabled = True
        End If
    End Sub

    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        Dim frm As New frmLogView
        frm.ShowDialog()
        ' ShowDialog returns once the log form is dismissed; Dispose releases it, since a modal
        ' form is not disposed on close.
        frm.Close()
        frm.Dispose()
    End Sub

    Private Sub rbS95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbS95.Click
        ' Matches the Load rule: choosing an old encoding makes the zero-width-space option
        ' available.
        xbOldZWSP.Enabled = True
    End Sub

    Private Sub rbS2000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbS2000.Click
        xbOldZWSP.Enabled = True
    End Sub

    Private Sub rbSLao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSLao.Click
        ' Switching to standard Lao clears the box as well as disabling it, so OK would store
        ' False in any case.
        xbOldZWSP.Checked = False
        xbOldZWSP.Enabled = False
    End Sub

    ''' <summary>
    ''' Order matters: index 0 is PAUSE, indices 1 to 11 are function keys, and everything from
    ''' index 12 on is printable, which the OK check relies on.
    ''' </summary>
    Dim Keylist() As String = {"PAUSE", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11", "F12", _
                                    "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", _
                                    "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "1", "2", "3", "4", _
                                    "5", "6", "7", "8", "9", "0"}
    ''' <summary>
    ''' Must have the same length and order as Keylist, 48 entries; each entry is the code for the
    ''' Keylist name at the same index.
    ''' </summary>
    Dim Keycode() As Integer = {&H13, &H71, &H71 + 1, &H71 + 2, &H71 + 3, &H71 + 4, &H71 + 5, &H71 + 6, &H71 + 7, _
                                &H71 + 8, &H71 + 9, &H71 + 10, _
                                &H41, &H41 + 1, &H41 + 2, &H41 + 3, &H41 + 4, &H41 + 5, &H41 + 6, &H41 + 7, &H41 + 8, _
                                &H41 + 9, &H41 + 10, &H41 + 11, &H41 + 12, &H41 + 13, &H41 + 14, &H41 + 15, _
                                &H41 + 16, &H41 + 17, &H41 + 18, &H41 + 19, &H41 + 20, &H41 + 21, &H41 + 22, _
                                &H41 + 23, &H41 + 24, &H41 + 25, &H31, &H31 + 1, &H31 + 2, &H31 + 3, &H31 + 4, &H31 + 5, _
                                &H31 + 6, &H31 + 7, &H31 + 8, &H30}

End Class
