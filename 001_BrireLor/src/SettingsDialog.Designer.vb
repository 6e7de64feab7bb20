<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDialog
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ListsToUse = New System.Windows.Forms.GroupBox()
        Me.OldWordList = New System.Windows.Forms.CheckBox()
        Me.CustomList = New System.Windows.Forms.CheckBox()
        Me.ListMain = New System.Windows.Forms.CheckBox()
        Me.xbPhonetic = New System.Windows.Forms.CheckBox()
        Me.ActiveKeyboards = New System.Windows.Forms.GroupBox()
        Me.rbOldCode = New System.Windows.Forms.RadioButton()
        Me.rbUnicode = New System.Windows.Forms.RadioButton()
        Me.btnMore = New System.Windows.Forms.Button()
        Me.xbWrap = New System.Windows.Forms.CheckBox()
        Me.btnFonts = New System.Windows.Forms.Button()
        Me.xbStartAuto = New System.Windows.Forms.CheckBox()
        Me.xbConstrain = New System.Windows.Forms.CheckBox()
        Me.SettingsTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ListsToUse.SuspendLayout()
        Me.ActiveKeyboards.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFonts, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMore, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(25, 157)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(419, 56)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(229, 16)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(87, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.SettingsTips.SetToolTip(Me.OK_Button, "Save changes")
        '
        'ListsToUse
        '
        Me.ListsToUse.Controls.Add(Me.OldWordList)
        Me.ListsToUse.Controls.Add(Me.CustomList)
        Me.ListsToUse.Controls.Add(Me.ListMain)
        Me.ListsToUse.Location = New System.Drawing.Point(234, 12)
        Me.ListsToUse.Name = "ListsToUse"
        Me.ListsToUse.Size = New System.Drawing.Size(203, 93)
        Me.ListsToUse.TabIndex = 2
        Me.ListsToUse.TabStop = False
        Me.ListsToUse.Text = "Word Lists to Use"
        '
        'OldWordList
        '
        Me.OldWordList.AutoSize = True
        Me.OldWordList.Location = New System.Drawing.Point(12, 67)
        Me.OldWordList.Name = "OldWordList"
        Me.OldWordList.Size = New System.Drawing.Size(111, 17)
        Me.OldWordList.TabIndex = 2
        Me.OldWordList.TabStop = False
        Me.OldWordList.Text = "Old spelling words"
        Me.SettingsTips.SetToolTip(Me.OldWordList, "Words written using pre-1975 spelling rules")
        Me.OldWordList.UseVisualStyleBackColor = True
        '
        'CustomList
        '
        Me.CustomList.AutoSize = True
        Me.CustomList.Location = New System.Drawing.Point(12, 44)
        Me.CustomList.Name = "CustomList"
        Me.CustomList.Size = New System.Drawing.Size(102, 17)
        Me.CustomList.TabIndex = 1
        Me.CustomList.TabStop = False
        Me.CustomList.Text = "Custom word list"
        Me.SettingsTips.SetToolTip(Me.CustomList, "User added spellings")
        Me.CustomList.UseVisualStyleBackColor = True
        '
        'ListMain
        '
        Me.ListMain.AutoSize = True
        Me.ListMain.Location = New System.Drawing.Point(12, 21)
        Me.ListMain.Name = "ListMain"
        Me.ListMain.Size = New System.Drawing.Size(97, 17)
        Me.ListMain.TabIndex = 0
        Me.ListMain.TabStop = False
        Me.ListMain.Text = "Main dictionary"
        Me.SettingsTips.SetToolTip(Me.ListMain, "Standard list of about 10,000 Lao words")
        Me.ListMain.UseVisualStyleBackColor = True
        '
        'xbPhonetic
        '
        Me.xbPhonetic.AutoSize = True
        Me.xbPhonetic.Location = New System.Drawing.Point(25, 111)
        Me.xbPhonetic.Name = "xbPhonetic"
        Me.xbPhonetic.Size = New System.Drawing.Size(94, 17)
        Me.xbPhonetic.TabIndex = 4
        Me.xbPhonetic.Text = "Phonetic entry"
        Me.SettingsTips.SetToolTip(Me.xbPhonetic, """Romanized"" layout")
        Me.xbPhonetic.UseVisualStyleBackColor = True
        '
        'ActiveKeyboards
        '
        Me.ActiveKeyboards.Controls.Add(Me.rbOldCode)
        Me.ActiveKeyboards.Controls.Add(Me.rbUnicode)
        Me.ActiveKeyboards.Location = New System.Drawing.Point(12, 12)
        Me.ActiveKeyboards.Name = "ActiveKeyboards"
        Me.ActiveKeyboards.Size = New System.Drawing.Size(196, 66)
        Me.ActiveKeyboards.TabIndex = 1
        Me.ActiveKeyboards.TabStop = False
        Me.ActiveKeyboards.Text = "Keyboard input coding"
        '
        'rbOldCode
        '
        Me.rbOldCode.AutoSize = True
        Me.rbOldCode.Location = New System.Drawing.Point(13, 42)
        Me.rbOldCode.Name = "rbOldCode"
        Me.rbOldCode.Size = New System.Drawing.Size(88, 17)
        Me.rbOldCode.TabIndex = 1
        Me.rbOldCode.Text = "Non-Unicode"
        Me.SettingsTips.SetToolTip(Me.rbOldCode, "Saysettha Lao coded fonts")
        Me.rbOldCode.UseVisualStyleBackColor = True
        '
        'rbUnicode
        '
        Me.rbUnicode.AutoSize = True
        Me.rbUnicode.Checked = True
        Me.rbUnicode.Location = New System.Drawing.Point(13, 19)
        Me.rbUnicode.Name = "rbUnicode"
        Me.rbUnicode.Size = New System.Drawing.Size(109, 17)
        Me.rbUnicode.TabIndex = 0
        Me.rbUnicode.TabStop = True
        Me.rbUnicode.Text = "Unicode standard"
        Me.SettingsTips.SetToolTip(Me.rbUnicode, "For all Lao Unicode fonts")
        Me.rbUnicode.UseVisualStyleBackColor = True
        '
        'btnMore
        '
        Me.btnMore.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMore.Location = New System.Drawing.Point(96, 16)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(87, 23)
        Me.btnMore.TabIndex = 8
        Me.btnMore.Text = "More settings..."
        Me.SettingsTips.SetToolTip(Me.btnMore, "Sorting, romanization and other advanced user options")
        '
        'xbWrap
        '
        Me.xbWrap.AutoSize = True
        Me.xbWrap.Location = New System.Drawing.Point(25, 88)
        Me.xbWrap.Name = "xbWrap"
        Me.xbWrap.Size = New System.Drawing.Size(93, 17)
        Me.xbWrap.TabIndex = 3
        Me.xbWrap.Text = "Wrap Lao text"
        Me.SettingsTips.SetToolTip(Me.xbWrap, "Automatically insert hidden break codes")
        Me.xbWrap.UseVisualStyleBackColor = True
        '
        'btnFonts
        '
        Me.btnFonts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnFonts.Location = New System.Drawing.Point(3, 16)
        Me.btnFonts.Name = "btnFonts"
        Me.btnFonts.Size = New System.Drawing.Size(87, 23)
        Me.btnFonts.TabIndex = 7
        Me.btnFonts.Text = "Lao Fonts..."
        Me.SettingsTips.SetToolTip(Me.btnFonts, "View list of identified Lao fonts ")
        '
        'xbStartAuto
        '
        Me.xbStartAuto.AutoSize = True
        Me.xbStartAuto.Checked = True
        Me.xbStartAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.xbStartAuto.Location = New System.Drawing.Point(247, 134)
        Me.xbStartAuto.Name = "xbStartAuto"
        Me.xbStartAuto.Size = New System.Drawing.Size(117, 17)
        Me.xbStartAuto.TabIndex = 6
        Me.xbStartAuto.Text = "Start with Windows"
        Me.SettingsTips.SetToolTip(Me.xbStartAuto, "Start CyteNex 8 automatically when starting Windows")
        Me.xbStartAuto.UseVisualStyleBackColor = True
        '
        'xbConstrain
        '
        Me.xbConstrain.AutoSize = True
        Me.xbConstrain.Checked = True
        Me.xbConstrain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.xbConstrain.Location = New System.Drawing.Point(25, 134)
        Me.xbConstrain.Name = "xbConstrain"
        Me.xbConstrain.Size = New System.Drawing.Size(116, 17)
        Me.xbConstrain.TabIndex = 5
        Me.xbConstrain.Text = "Help prevent errors"
        Me.SettingsTips.SetToolTip(Me.xbConstrain, "Prevent duplicated vowels or tone marks")
        Me.xbConstrain.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(325, 15)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(87, 25)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.SettingsTips.SetToolTip(Me.Cancel_Button, "Close dialog without saving any changes")
        '
        'SettingsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(456, 219)
        Me.Controls.Add(Me.xbConstrain)
        Me.Controls.Add(Me.xbStartAuto)
        Me.Controls.Add(Me.xbWrap)
        Me.Controls.Add(Me.xbPhonetic)
        Me.Controls.Add(Me.ActiveKeyboards)
        Me.Controls.Add(Me.ListsToUse)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CyteNex for Windows 8 - User Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ListsToUse.ResumeLayout(False)
        Me.ListsToUse.PerformLayout()
        Me.ActiveKeyboards.ResumeLayout(False)
        Me.ActiveKeyboards.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ListsToUse As System.Windows.Forms.GroupBox
    Friend WithEvents OldWordList As System.Windows.Forms.CheckBox
    Friend WithEvents CustomList As System.Windows.Forms.CheckBox
    Friend WithEvents ListMain As System.Windows.Forms.CheckBox
    Friend WithEvents xbPhonetic As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveKeyboards As System.Windows.Forms.GroupBox
    Friend WithEvents btnMore As System.Windows.Forms.Button
    Friend WithEvents xbWrap As System.Windows.Forms.CheckBox
    Friend WithEvents rbOldCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbUnicode As System.Windows.Forms.RadioButton
    Friend WithEvents btnFonts As System.Windows.Forms.Button
    Friend WithEvents xbStartAuto As System.Windows.Forms.CheckBox
    Friend WithEvents xbConstrain As System.Windows.Forms.CheckBox
    Friend WithEvents SettingsTips As System.Windows.Forms.ToolTip
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
