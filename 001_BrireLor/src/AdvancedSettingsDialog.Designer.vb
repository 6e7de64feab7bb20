<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedSettingsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Hyphenation = New System.Windows.Forms.GroupBox
        Me.VisibleBreaks = New System.Windows.Forms.RadioButton
        Me.HiddenBreaks = New System.Windows.Forms.RadioButton
        Me.NoBreaks = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbIVFT = New System.Windows.Forms.RadioButton
        Me.rbIFVT = New System.Windows.Forms.RadioButton
        Me.gbRomanize = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbRomanFont = New System.Windows.Forms.TextBox
        Me.btnUser = New System.Windows.Forms.Button
        Me.rbRomUser = New System.Windows.Forms.RadioButton
        Me.rbRomPhonetic = New System.Windows.Forms.RadioButton
        Me.rbRomStrict = New System.Windows.Forms.RadioButton
        Me.rbRomSimple = New System.Windows.Forms.RadioButton
        Me.RomanTextFontDialog = New System.Windows.Forms.FontDialog
        Me.xbHideSplash = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbHotkey = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.xbShift1 = New System.Windows.Forms.CheckBox
        Me.xbAlt1 = New System.Windows.Forms.CheckBox
        Me.xbCtrl1 = New System.Windows.Forms.CheckBox
        Me.gbThaiLao = New System.Windows.Forms.GroupBox
        Me.rbTLNone = New System.Windows.Forms.RadioButton
        Me.rbTLInsertAll = New System.Windows.Forms.RadioButton
        Me.rbTLDefault = New System.Windows.Forms.RadioButton
        Me.rbTLBest = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.xbOldZWSP = New System.Windows.Forms.CheckBox
        Me.rbS95 = New System.Windows.Forms.RadioButton
        Me.rbSLao = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnViewLog = New System.Windows.Forms.Button
        Me.xbLogging = New System.Windows.Forms.CheckBox
        Me.rbS2000 = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Hyphenation.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbRomanize.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbThaiLao.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(513, 18)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(98, 63)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(15, 35)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(15, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Hyphenation
        '
        Me.Hyphenation.Controls.Add(Me.VisibleBreaks)
        Me.Hyphenation.Controls.Add(Me.HiddenBreaks)
        Me.Hyphenation.Controls.Add(Me.NoBreaks)
        Me.Hyphenation.Location = New System.Drawing.Point(18, 213)
        Me.Hyphenation.Name = "Hyphenation"
        Me.Hyphenation.Size = New System.Drawing.Size(190, 92)
        Me.Hyphenation.TabIndex = 1
        Me.Hyphenation.TabStop = False
        Me.Hyphenation.Text = "Listed words at end of line"
        '
        'VisibleBreaks
        '
        Me.VisibleBreaks.AutoSize = True
        Me.VisibleBreaks.Location = New System.Drawing.Point(20, 66)
        Me.VisibleBreaks.Name = "VisibleBreaks"
        Me.VisibleBreaks.Size = New System.Drawing.Size(163, 17)
        Me.VisibleBreaks.TabIndex = 3
        Me.VisibleBreaks.TabStop = True
        Me.VisibleBreaks.Text = "Hyphenate between syllables"
        Me.VisibleBreaks.UseVisualStyleBackColor = True
        '
        'HiddenBreaks
        '
        Me.HiddenBreaks.AutoSize = True
        Me.HiddenBreaks.Location = New System.Drawing.Point(20, 43)
        Me.HiddenBreaks.Name = "HiddenBreaks"
        Me.HiddenBreaks.Size = New System.Drawing.Size(139, 17)
        Me.HiddenBreaks.TabIndex = 1
        Me.HiddenBreaks.TabStop = True
        Me.HiddenBreaks.Text = "Break between syllables"
        Me.HiddenBreaks.UseVisualStyleBackColor = True
        '
        'NoBreaks
        '
        Me.NoBreaks.AutoSize = True
        Me.NoBreaks.Location = New System.Drawing.Point(20, 20)
        Me.NoBreaks.Name = "NoBreaks"
        Me.NoBreaks.Size = New System.Drawing.Size(87, 17)
        Me.NoBreaks.TabIndex = 0
        Me.NoBreaks.TabStop = True
        Me.NoBreaks.Text = "Do not break"
        Me.NoBreaks.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbIVFT)
        Me.GroupBox1.Controls.Add(Me.rbIFVT)
        Me.GroupBox1.Location = New System.Drawing.Point(214, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 69)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sorting sequence"
        '
        'rbIVFT
        '
        Me.rbIVFT.AutoSize = True
        Me.rbIVFT.Location = New System.Drawing.Point(12, 43)
        Me.rbIVFT.Name = "rbIVFT"
        Me.rbIVFT.Size = New System.Drawing.Size(134, 17)
        Me.rbIVFT.TabIndex = 1
        Me.rbIVFT.Text = "Initial-Vowel-Final-Tone"
        Me.rbIVFT.UseVisualStyleBackColor = True
        '
        'rbIFVT
        '
        Me.rbIFVT.AutoSize = True
        Me.rbIFVT.Checked = True
        Me.rbIFVT.Location = New System.Drawing.Point(12, 20)
        Me.rbIFVT.Name = "rbIFVT"
        Me.rbIFVT.Size = New System.Drawing.Size(134, 17)
        Me.rbIFVT.TabIndex = 0
        Me.rbIFVT.TabStop = True
        Me.rbIFVT.Text = "Initial-Final-Vowel-Tone"
        Me.rbIFVT.UseVisualStyleBackColor = True
        '
        'gbRomanize
        '
        Me.gbRomanize.Controls.Add(Me.Label2)
        Me.gbRomanize.Controls.Add(Me.tbRomanFont)
        Me.gbRomanize.Controls.Add(Me.btnUser)
        Me.gbRomanize.Controls.Add(Me.rbRomUser)
        Me.gbRomanize.Controls.Add(Me.rbRomPhonetic)
        Me.gbRomanize.Controls.Add(Me.rbRomStrict)
        Me.gbRomanize.Controls.Add(Me.rbRomSimple)
        Me.gbRomanize.Location = New System.Drawing.Point(214, 93)
        Me.gbRomanize.Name = "gbRomanize"
        Me.gbRomanize.Size = New System.Drawing.Size(196, 151)
        Me.gbRomanize.TabIndex = 4
        Me.gbRomanize.TabStop = False
        Me.gbRomanize.Text = "Romanization"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Font:"
        '
        'tbRomanFont
        '
        Me.tbRomanFont.Location = New System.Drawing.Point(52, 120)
        Me.tbRomanFont.Name = "tbRomanFont"
        Me.tbRomanFont.Size = New System.Drawing.Size(130, 20)
        Me.tbRomanFont.TabIndex = 6
        '
        'btnUser
        '
        Me.btnUser.Enabled = False
        Me.btnUser.Location = New System.Drawing.Point(111, 85)
        Me.btnUser.Name = "btnUser"
        Me.btnUser.Size = New System.Drawing.Size(72, 23)
        Me.btnUser.TabIndex = 5
        Me.btnUser.Text = "Edit..."
        Me.btnUser.UseVisualStyleBackColor = True
        '
        'rbRomUser
        '
        Me.rbRomUser.AutoSize = True
        Me.rbRomUser.Enabled = False
        Me.rbRomUser.Location = New System.Drawing.Point(20, 88)
        Me.rbRomUser.Name = "rbRomUser"
        Me.rbRomUser.Size = New System.Drawing.Size(85, 17)
        Me.rbRomUser.TabIndex = 4
        Me.rbRomUser.Text = "User-defined"
        Me.rbRomUser.UseVisualStyleBackColor = True
        '
        'rbRomPhonetic
        '
        Me.rbRomPhonetic.AutoSize = True
        Me.rbRomPhonetic.Enabled = False
        Me.rbRomPhonetic.Location = New System.Drawing.Point(20, 65)
        Me.rbRomPhonetic.Name = "rbRomPhonetic"
        Me.rbRomPhonetic.Size = New System.Drawing.Size(67, 17)
        Me.rbRomPhonetic.TabIndex = 3
        Me.rbRomPhonetic.Text = "Phonetic"
        Me.rbRomPhonetic.UseVisualStyleBackColor = True
        '
        'rbRomStrict
        '
        Me.rbRomStrict.AutoSize = True
        Me.rbRomStrict.Location = New System.Drawing.Point(20, 42)
        Me.rbRomStrict.Name = "rbRomStrict"
        Me.rbRomStrict.Size = New System.Drawing.Size(49, 17)
        Me.rbRomStrict.TabIndex = 1
        Me.rbRomStrict.Text = "Strict"
        Me.rbRomStrict.UseVisualStyleBackColor = True
        '
        'rbRomSimple
        '
        Me.rbRomSimple.AutoSize = True
        Me.rbRomSimple.Checked = True
        Me.rbRomSimple.Location = New System.Drawing.Point(20, 19)
        Me.rbRomSimple.Name = "rbRomSimple"
        Me.rbRomSimple.Size = New System.Drawing.Size(84, 17)
        Me.rbRomSimple.TabIndex = 0
        Me.rbRomSimple.TabStop = True
        Me.rbRomSimple.Text = "Easy to read"
        Me.rbRomSimple.UseVisualStyleBackColor = True
        '
        'xbHideSplash
        '
        Me.xbHideSplash.AutoSize = True
        Me.xbHideSplash.Location = New System.Drawing.Point(234, 279)
        Me.xbHideSplash.Name = "xbHideSplash"
        Me.xbHideSplash.Size = New System.Drawing.Size(147, 17)
        Me.xbHideSplash.TabIndex = 6
        Me.xbHideSplash.Text = "Hide splash when starting"
        Me.xbHideSplash.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbHotkey)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.xbShift1)
        Me.GroupBox2.Controls.Add(Me.xbAlt1)
        Me.GroupBox2.Controls.Add(Me.xbCtrl1)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(190, 69)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lao on/off hot key"
        '
        'cbHotkey
        '
        Me.cbHotkey.FormattingEnabled = True
        Me.cbHotkey.Location = New System.Drawing.Point(85, 37)
        Me.cbHotkey.Name = "cbHotkey"
        Me.cbHotkey.Size = New System.Drawing.Size(68, 21)
        Me.cbHotkey.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(17, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Ctrl Alt Shift       Key"
        '
        'xbShift1
        '
        Me.xbShift1.AutoSize = True
        Me.xbShift1.Location = New System.Drawing.Point(62, 42)
        Me.xbShift1.Name = "xbShift1"
        Me.xbShift1.Size = New System.Drawing.Size(15, 14)
        Me.xbShift1.TabIndex = 24
        Me.xbShift1.UseVisualStyleBackColor = True
        '
        'xbAlt1
        '
        Me.xbAlt1.AutoSize = True
        Me.xbAlt1.Location = New System.Drawing.Point(41, 42)
        Me.xbAlt1.Name = "xbAlt1"
        Me.xbAlt1.Size = New System.Drawing.Size(15, 14)
        Me.xbAlt1.TabIndex = 23
        Me.xbAlt1.UseVisualStyleBackColor = True
        '
        'xbCtrl1
        '
        Me.xbCtrl1.AutoSize = True
        Me.xbCtrl1.Location = New System.Drawing.Point(20, 42)
        Me.xbCtrl1.Name = "xbCtrl1"
        Me.xbCtrl1.Size = New System.Drawing.Size(15, 14)
        Me.xbCtrl1.TabIndex = 22
        Me.xbCtrl1.UseVisualStyleBackColor = True
        '
        'gbThaiLao
        '
        Me.gbThaiLao.Controls.Add(Me.rbTLNone)
        Me.gbThaiLao.Controls.Add(Me.rbTLInsertAll)
        Me.gbThaiLao.Controls.Add(Me.rbTLDefault)
        Me.gbThaiLao.Controls.Add(Me.rbTLBest)
        Me.gbThaiLao.Location = New System.Drawing.Point(416, 93)
        Me.gbThaiLao.Name = "gbThaiLao"
        Me.gbThaiLao.Size = New System.Drawing.Size(195, 113)
        Me.gbThaiLao.TabIndex = 4
        Me.gbThaiLao.TabStop = False
        Me.gbThaiLao.Text = "Thai to Lao word selection"
        '
        'rbTLNone
        '
        Me.rbTLNone.AutoSize = True
        Me.rbTLNone.Location = New System.Drawing.Point(20, 88)
        Me.rbTLNone.Name = "rbTLNone"
        Me.rbTLNone.Size = New System.Drawing.Size(164, 17)
        Me.rbTLNone.TabIndex = 4
        Me.rbTLNone.TabStop = True
        Me.rbTLNone.Text = "None (wrap Thai with ZWSP)"
        Me.rbTLNone.UseVisualStyleBackColor = True
        '
        'rbTLInsertAll
        '
        Me.rbTLInsertAll.AutoSize = True
        Me.rbTLInsertAll.Location = New System.Drawing.Point(20, 65)
        Me.rbTLInsertAll.Name = "rbTLInsertAll"
        Me.rbTLInsertAll.Size = New System.Drawing.Size(64, 17)
        Me.rbTLInsertAll.TabIndex = 3
        Me.rbTLInsertAll.TabStop = True
        Me.rbTLInsertAll.Text = "Insert all"
        Me.rbTLInsertAll.UseVisualStyleBackColor = True
        '
        'rbTLDefault
        '
        Me.rbTLDefault.AutoSize = True
        Me.rbTLDefault.Location = New System.Drawing.Point(20, 42)
        Me.rbTLDefault.Name = "rbTLDefault"
        Me.rbTLDefault.Size = New System.Drawing.Size(90, 17)
        Me.rbTLDefault.TabIndex = 1
        Me.rbTLDefault.TabStop = True
        Me.rbTLDefault.Text = "Default (or all)"
        Me.rbTLDefault.UseVisualStyleBackColor = True
        '
        'rbTLBest
        '
        Me.rbTLBest.AutoSize = True
        Me.rbTLBest.Checked = True
        Me.rbTLBest.Location = New System.Drawing.Point(20, 19)
        Me.rbTLBest.Name = "rbTLBest"
        Me.rbTLBest.Size = New System.Drawing.Size(96, 17)
        Me.rbTLBest.TabIndex = 0
        Me.rbTLBest.TabStop = True
        Me.rbTLBest.Text = "Default (or first)"
        Me.rbTLBest.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbS2000)
        Me.GroupBox3.Controls.Add(Me.xbOldZWSP)
        Me.GroupBox3.Controls.Add(Me.rbS95)
        Me.GroupBox3.Controls.Add(Me.rbSLao)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 93)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(190, 113)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Old code options"
        '
        'xbOldZWSP
        '
        Me.xbOldZWSP.AutoSize = True
        Me.xbOldZWSP.Enabled = False
        Me.xbOldZWSP.Location = New System.Drawing.Point(12, 88)
        Me.xbOldZWSP.Name = "xbOldZWSP"
        Me.xbOldZWSP.Size = New System.Drawing.Size(125, 17)
        Me.xbOldZWSP.TabIndex = 3
        Me.xbOldZWSP.Text = "Use ZWSP for break"
        Me.xbOldZWSP.UseVisualStyleBackColor = True
        '
        'rbS95
        '
        Me.rbS95.AutoSize = True
        Me.rbS95.Location = New System.Drawing.Point(12, 42)
        Me.rbS95.Name = "rbS95"
        Me.rbS95.Size = New System.Drawing.Size(119, 17)
        Me.rbS95.TabIndex = 1
        Me.rbS95.Text = "Saysettha 95 codes"
        Me.rbS95.UseVisualStyleBackColor = True
        '
        'rbSLao
        '
        Me.rbSLao.AutoSize = True
        Me.rbSLao.Checked = True
        Me.rbSLao.Location = New System.Drawing.Point(12, 19)
        Me.rbSLao.Name = "rbSLao"
        Me.rbSLao.Size = New System.Drawing.Size(125, 17)
        Me.rbSLao.TabIndex = 0
        Me.rbSLao.TabStop = True
        Me.rbSLao.Text = "Saysettha Lao codes"
        Me.rbSLao.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnViewLog)
        Me.GroupBox4.Controls.Add(Me.xbLogging)
        Me.GroupBox4.Location = New System.Drawing.Point(416, 213)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(195, 92)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Debugging"
        '
        'btnViewLog
        '
        Me.btnViewLog.Location = New System.Drawing.Point(112, 63)
        Me.btnViewLog.Name = "btnViewLog"
        Me.btnViewLog.Size = New System.Drawing.Size(67, 22)
        Me.btnViewLog.TabIndex = 9
        Me.btnViewLog.Text = "View log..."
        Me.btnViewLog.UseVisualStyleBackColor = True
        '
        'xbLogging
        '
        Me.xbLogging.AutoSize = True
        Me.xbLogging.Location = New System.Drawing.Point(20, 20)
        Me.xbLogging.Name = "xbLogging"
        Me.xbLogging.Size = New System.Drawing.Size(129, 17)
        Me.xbLogging.TabIndex = 8
        Me.xbLogging.Text = "Enable debug logging"
        Me.xbLogging.UseVisualStyleBackColor = True
        '
        'rbS2000
        '
        Me.rbS2000.AutoSize = True
        Me.rbS2000.Location = New System.Drawing.Point(12, 65)
        Me.rbS2000.Name = "rbS2000"
        Me.rbS2000.Size = New System.Drawing.Size(131, 17)
        Me.rbS2000.TabIndex = 2
        Me.rbS2000.Text = "Saysettha 2000 codes"
        Me.rbS2000.UseVisualStyleBackColor = True
        '
        'AdvancedSettingsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(623, 317)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gbThaiLao)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.xbHideSplash)
        Me.Controls.Add(Me.gbRomanize)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Hyphenation)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CyteNex for Windows 8 - Advanced User Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Hyphenation.ResumeLayout(False)
        Me.Hyphenation.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbRomanize.ResumeLayout(False)
        Me.gbRomanize.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbThaiLao.ResumeLayout(False)
        Me.gbThaiLao.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Hyphenation As System.Windows.Forms.GroupBox
    Friend WithEvents VisibleBreaks As System.Windows.Forms.RadioButton
    Friend WithEvents HiddenBreaks As System.Windows.Forms.RadioButton
    Friend WithEvents NoBreaks As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbIVFT As System.Windows.Forms.RadioButton
    Friend WithEvents rbIFVT As System.Windows.Forms.RadioButton
    Friend WithEvents gbRomanize As System.Windows.Forms.GroupBox
    Friend WithEvents rbRomPhonetic As System.Windows.Forms.RadioButton
    Friend WithEvents rbRomStrict As System.Windows.Forms.RadioButton
    Friend WithEvents rbRomSimple As System.Windows.Forms.RadioButton
    Friend WithEvents btnUser As System.Windows.Forms.Button
    Friend WithEvents rbRomUser As System.Windows.Forms.RadioButton
    Friend WithEvents RomanTextFontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbRomanFont As System.Windows.Forms.TextBox
    Friend WithEvents xbHideSplash As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbHotkey As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents xbShift1 As System.Windows.Forms.CheckBox
    Friend WithEvents xbAlt1 As System.Windows.Forms.CheckBox
    Friend WithEvents xbCtrl1 As System.Windows.Forms.CheckBox
    Friend WithEvents gbThaiLao As System.Windows.Forms.GroupBox
    Friend WithEvents rbTLInsertAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbTLDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rbTLBest As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents xbOldZWSP As System.Windows.Forms.CheckBox
    Friend WithEvents rbS95 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSLao As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnViewLog As System.Windows.Forms.Button
    Friend WithEvents xbLogging As System.Windows.Forms.CheckBox
    Friend WithEvents rbTLNone As System.Windows.Forms.RadioButton
    Friend WithEvents rbS2000 As System.Windows.Forms.RadioButton

End Class
