Public Class CustomDataGridView
    Inherits DataGridView


    ''' <summary>
    ''' Escape is swallowed only when the grid has one data row plus the new-row placeholder, or one
    ''' row and no placeholder. And binds tighter than Or, so each of the two lines is a complete
    ''' case.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        ' Cancel insertion of a new row on Escape key when only one text box is touched

        If e.KeyCode = Keys.Escape And RowCount = 2 And NewRowIndex = 1 Or _
             e.KeyCode = Keys.Escape And RowCount = 1 And NewRowIndex = -1 Then

            e.Handled = True
            RaiseEvent EscapeOnFirstRowPressed()
            Return True                         ' Interrupt cascaded processing
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    Public Event EscapeOnFirstRowPressed()          ' EscapeOnFirstRowPressed event
End Class

Public Class SettingsDialog

#Region "Private Variables"
    Dim EnableFontChanges As Boolean
    Dim OldOptions As New Settings
#End Region

#Region "Initialization"
    Public Sub ShowDialogEx(ByVal bFonts As Boolean)
        ' This must be set before ShowDialog because Settings_Load reads it to enable the fonts
        ' button.
        EnableFontChanges = bFonts
        ShowDialog()
    End Sub
#End Region

#Region "Events"
    ' "OK" button clicked or Enter key
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim KeyboardState As Integer

        ' Look up settings
        Options.WordList = 0
        ' Word list choices are bit flags: 1 main, 2 custom, 4 old spelling. For example, main
        ' plus old gives 5. Settings_Load decodes the same bits.
        If ListMain.Checked Then Options.WordList = Options.WordList Or 1
        If CustomList.Checked Then Options.WordList = Options.WordList Or 2
        If OldWordList.Checked Then Options.WordList = Options.WordList Or 4

        Options.Unicode = rbUnicode.Checked
        Options.Wrap = xbWrap.Checked
        Options.Phonetic = xbPhonetic.Checked
        Options.Constrain = xbConstrain.Checked
        Options.StartAuto = xbStartAuto.Checked

        ' Save any changes to XML file
        If Options <> OldOptions Then
            Options.Save()
        End If

        ' Hide window
        Hide()


        ' Reset current keyboard state
        KeyboardState = GetLaoKeyState()

        ' Set Unicode bit
        If Options.Unicode Then
            ' Each option maps to one bit of the keyboard state: 2 Unicode, 4 wrap, 8 constrain,
            ' 16 phonetic, 32 Lao95, 64 ZWSP, 128 Lao2000. The mask 254 passed to SetLaoKeyState
            ' is the sum of these seven bits, so bit 1 from GetLaoKeyState is left out.
            KeyboardState = KeyboardState Or MD_UNICODE
        Else
            KeyboardState = KeyboardState And Not MD_UNICODE
        End If

        ' Set Wrap bit
        If Options.Wrap Then
            KeyboardState = KeyboardState Or MD_WRAP
        Else
            KeyboardState = KeyboardState And Not MD_WRAP
        End If

        ' Set Constrain bit
        If Options.Constrain Then
            KeyboardState = KeyboardState Or MD_CONSTRAIN
        Else
            KeyboardState = KeyboardState And Not MD_CONSTRAIN
        End If

        ' Set Romanize bit
        If Options.Phonetic Then
            KeyboardState = KeyboardState Or MD_PHONETIC
        Else
            KeyboardState = KeyboardState And Not MD_PHONETIC
        End If

        ' Set 95% script bit
        If Options.Lao95 Then
            ' Lao95, UseZWSP and Lao2000 have no control on this form, so their values are passed
            ' through from Options unchanged.
            KeyboardState = KeyboardState Or MD_LAO95
        Else
            KeyboardState = KeyboardState And Not MD_LAO95
        End If

        ' Set ZWSP bit
        If Options.UseZWSP Then
            KeyboardState = KeyboardState Or MD_USEZWSP
        Else
            KeyboardState = KeyboardState And Not MD_USEZWSP
        End If

        ' Set 2000 bit
        If Options.Lao2000 Then
            KeyboardState = KeyboardState Or MD_LAO2000
        Else
            KeyboardState = KeyboardState And Not MD_LAO2000
        End If

        ' Write new state to keyboard state and update
        SetLaoKeyState(KeyboardState, 254)

        ' Refresh dictionary in case different word lists to be used
        If Options.WordList <> OldOptions.WordList Then
            ' The dictionary is reloaded only when the word list bits differ from the snapshot.
            LaoDictionary.Read()
        End If

        ' Signal success to calling procedure
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' Close window
        Me.Close()
    End Sub

    ' "Cancel" button clicked
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Restore old options
        Options = OldOptions

        ' Signal cancellation to calling procedure
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' Close window
        Me.Close()
    End Sub

    ' After any dialog box close
    Private Sub Settings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save any changes to XML file
        Options.Save()
    End Sub

    ' Dialog box opened
    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Options.Load()
        ' OK compares against this snapshot and Cancel restores it.
        OldOptions = Options.Clone

        ' Populate GUI from settings
        btnFonts.Enabled = EnableFontChanges

        ' These are cleared first because the bit tests below only ever set the boxes.
        ListMain.Checked = False
        CustomList.Checked = False
        OldWordList.Checked = False

        If Options.WordList And 1 Then ListMain.Checked = True
        If Options.WordList And 2 Then CustomList.Checked = True
        If Options.WordList And 4 Then OldWordList.Checked = True

        rbUnicode.Checked = Options.Unicode
        rbOldCode.Checked = Not Options.Unicode
        xbWrap.Checked = Options.Wrap
        xbPhonetic.Checked = Options.Phonetic
        xbConstrain.Checked = Options.Constrain
        xbStartAuto.Checked = Options.StartAuto

        ForceInFront(Me.Handle)
    End Sub

    ' "More settings..." button clicked
    Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMore.Click
        Dim Dialog As New AdvancedSettingsDialog
        Dialog.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        Dialog.Dispose()
    End Sub

    ' "Lao Fonts" button clicked
    Private Sub btnFonts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFonts.Click
        Dim Dialog As New LaoFontDialog
        Dialog.ShowDialog()
        Dialog.Dispose()
    End Sub
#End Region

End Class
