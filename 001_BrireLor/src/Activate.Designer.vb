<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Activate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Activate))
        Me.tbNumber = New System.Windows.Forms.TextBox()
        Me.lbNumber = New System.Windows.Forms.Label()
        Me.pLicense = New System.Windows.Forms.Panel()
        Me.tbPassword = New System.Windows.Forms.TextBox()
        Me.lbPassword = New System.Windows.Forms.Label()
        Me.pUser = New System.Windows.Forms.Panel()
        Me.tbUser = New System.Windows.Forms.TextBox()
        Me.lbUser = New System.Windows.Forms.Label()
        Me.pKeys = New System.Windows.Forms.Panel()
        Me.tbActivationCode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbUserKey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpMethod = New System.Windows.Forms.GroupBox()
        Me.rbIndirect = New System.Windows.Forms.RadioButton()
        Me.rbDirect = New System.Windows.Forms.RadioButton()
        Me.lbActivated = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpActivateWhat = New System.Windows.Forms.GroupBox()
        Me.rbEnterCode = New System.Windows.Forms.RadioButton()
        Me.rbEnterNumber = New System.Windows.Forms.RadioButton()
        Me.rbTrial = New System.Windows.Forms.RadioButton()
        Me.lbWarning = New System.Windows.Forms.Label()
        Me.lbAdvancedSettings = New System.Windows.Forms.LinkLabel()
        Me.btnCloseForm = New System.Windows.Forms.Button()
        Me.lbPurchase = New System.Windows.Forms.LinkLabel()
        Me.pLicense.SuspendLayout()
        Me.pUser.SuspendLayout()
        Me.pKeys.SuspendLayout()
        Me.grpMethod.SuspendLayout()
        Me.grpActivateWhat.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbNumber
        '
        Me.tbNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbNumber.Location = New System.Drawing.Point(133, 4)
        Me.tbNumber.MaxLength = 5
        Me.tbNumber.Name = "tbNumber"
        Me.tbNumber.Size = New System.Drawing.Size(166, 20)
        Me.tbNumber.TabIndex = 0
        '
        'lbNumber
        '
        Me.lbNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbNumber.AutoSize = True
        Me.lbNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumber.ForeColor = System.Drawing.Color.MediumBlue
        Me.lbNumber.Location = New System.Drawing.Point(-1, 4)
        Me.lbNumber.Name = "lbNumber"
        Me.lbNumber.Size = New System.Drawing.Size(130, 17)
        Me.lbNumber.TabIndex = 0
        Me.lbNumber.Text = "License Number:"
        '
        'pLicense
        '
        Me.pLicense.Controls.Add(Me.tbPassword)
        Me.pLicense.Controls.Add(Me.tbNumber)
        Me.pLicense.Controls.Add(Me.lbPassword)
        Me.pLicense.Controls.Add(Me.lbNumber)
        Me.pLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pLicense.Location = New System.Drawing.Point(12, 213)
        Me.pLicense.Name = "pLicense"
        Me.pLicense.Size = New System.Drawing.Size(313, 56)
        Me.pLicense.TabIndex = 2
        '
        'tbPassword
        '
        Me.tbPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPassword.Location = New System.Drawing.Point(133, 32)
        Me.tbPassword.MaxLength = 12
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.Size = New System.Drawing.Size(166, 20)
        Me.tbPassword.TabIndex = 1
        Me.tbPassword.UseSystemPasswordChar = True
        '
        'lbPassword
        '
        Me.lbPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbPassword.AutoSize = True
        Me.lbPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPassword.ForeColor = System.Drawing.Color.MediumBlue
        Me.lbPassword.Location = New System.Drawing.Point(-1, 32)
        Me.lbPassword.Name = "lbPassword"
        Me.lbPassword.Size = New System.Drawing.Size(82, 17)
        Me.lbPassword.TabIndex = 1
        Me.lbPassword.Text = "Password:"
        '
        'pUser
        '
        Me.pUser.Controls.Add(Me.tbUser)
        Me.pUser.Controls.Add(Me.lbUser)
        Me.pUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pUser.Location = New System.Drawing.Point(12, 183)
        Me.pUser.Name = "pUser"
        Me.pUser.Size = New System.Drawing.Size(313, 30)
        Me.pUser.TabIndex = 1
        '
        'tbUser
        '
        Me.tbUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUser.Location = New System.Drawing.Point(133, 6)
        Me.tbUser.MaxLength = 30
        Me.tbUser.Name = "tbUser"
        Me.tbUser.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.tbUser.Size = New System.Drawing.Size(166, 20)
        Me.tbUser.TabIndex = 0
        '
        'lbUser
        '
        Me.lbUser.AutoSize = True
        Me.lbUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUser.ForeColor = System.Drawing.Color.MediumBlue
        Me.lbUser.Location = New System.Drawing.Point(-1, 6)
        Me.lbUser.Name = "lbUser"
        Me.lbUser.Size = New System.Drawing.Size(93, 17)
        Me.lbUser.TabIndex = 0
        Me.lbUser.Text = "User Name:"
        '
        'pKeys
        '
        Me.pKeys.Controls.Add(Me.tbActivationCode)
        Me.pKeys.Controls.Add(Me.Label1)
        Me.pKeys.Controls.Add(Me.tbUserKey)
        Me.pKeys.Controls.Add(Me.Label2)
        Me.pKeys.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pKeys.Location = New System.Drawing.Point(335, 213)
        Me.pKeys.Name = "pKeys"
        Me.pKeys.Size = New System.Drawing.Size(333, 56)
        Me.pKeys.TabIndex = 3
        '
        'tbActivationCode
        '
        Me.tbActivationCode.Enabled = False
        Me.tbActivationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbActivationCode.Location = New System.Drawing.Point(126, 32)
        Me.tbActivationCode.Name = "tbActivationCode"
        Me.tbActivationCode.Size = New System.Drawing.Size(198, 20)
        Me.tbActivationCode.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label1.Location = New System.Drawing.Point(-1, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Activation Code:"
        '
        'tbUserKey
        '
        Me.tbUserKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUserKey.Location = New System.Drawing.Point(126, 4)
        Me.tbUserKey.Name = "tbUserKey"
        Me.tbUserKey.ReadOnly = True
        Me.tbUserKey.Size = New System.Drawing.Size(198, 20)
        Me.tbUserKey.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label2.Location = New System.Drawing.Point(-1, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "User Key:"
        '
        'btnActivate
        '
        Me.btnActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActivate.Location = New System.Drawing.Point(421, 298)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(100, 25)
        Me.btnActivate.TabIndex = 4
        Me.btnActivate.Text = "Next"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(560, 298)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpMethod
        '
        Me.grpMethod.Controls.Add(Me.rbIndirect)
        Me.grpMethod.Controls.Add(Me.rbDirect)
        Me.grpMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMethod.ForeColor = System.Drawing.Color.DarkRed
        Me.grpMethod.Location = New System.Drawing.Point(335, 78)
        Me.grpMethod.Name = "grpMethod"
        Me.grpMethod.Size = New System.Drawing.Size(333, 105)
        Me.grpMethod.TabIndex = 8
        Me.grpMethod.TabStop = False
        Me.grpMethod.Text = "Select activation method:"
        '
        'rbIndirect
        '
        Me.rbIndirect.AutoSize = True
        Me.rbIndirect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIndirect.ForeColor = System.Drawing.Color.MediumBlue
        Me.rbIndirect.Location = New System.Drawing.Point(23, 48)
        Me.rbIndirect.Name = "rbIndirect"
        Me.rbIndirect.Size = New System.Drawing.Size(219, 20)
        Me.rbIndirect.TabIndex = 1
        Me.rbIndirect.Text = "Indirect (using web browser)"
        Me.rbIndirect.UseVisualStyleBackColor = True
        '
        'rbDirect
        '
        Me.rbDirect.AutoSize = True
        Me.rbDirect.Checked = True
        Me.rbDirect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDirect.ForeColor = System.Drawing.Color.MediumBlue
        Me.rbDirect.Location = New System.Drawing.Point(23, 23)
        Me.rbDirect.Name = "rbDirect"
        Me.rbDirect.Size = New System.Drawing.Size(252, 20)
        Me.rbDirect.TabIndex = 0
        Me.rbDirect.TabStop = True
        Me.rbDirect.Text = "Direct (using Internet connection)"
        Me.rbDirect.UseVisualStyleBackColor = True
        '
        'lbActivated
        '
        Me.lbActivated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbActivated.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbActivated.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbActivated.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbActivated.Location = New System.Drawing.Point(16, 296)
        Me.lbActivated.Name = "lbActivated"
        Me.lbActivated.Size = New System.Drawing.Size(378, 29)
        Me.lbActivated.TabIndex = 9
        Me.lbActivated.Text = "Label3"
        Me.lbActivated.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbActivated.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.DarkRed
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Aquamarine
        Me.Label3.Location = New System.Drawing.Point(-1, -1)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(684, 40)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "CyteNex 8 License Activation"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpActivateWhat
        '
        Me.grpActivateWhat.Controls.Add(Me.rbEnterCode)
        Me.grpActivateWhat.Controls.Add(Me.rbEnterNumber)
        Me.grpActivateWhat.Controls.Add(Me.rbTrial)
        Me.grpActivateWhat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpActivateWhat.ForeColor = System.Drawing.Color.DarkRed
        Me.grpActivateWhat.Location = New System.Drawing.Point(12, 78)
        Me.grpActivateWhat.Name = "grpActivateWhat"
        Me.grpActivateWhat.Size = New System.Drawing.Size(313, 105)
        Me.grpActivateWhat.TabIndex = 0
        Me.grpActivateWhat.TabStop = False
        Me.grpActivateWhat.Text = "Select one of the following options:"
        '
        'rbEnterCode
        '
        Me.rbEnterCode.AutoSize = True
        Me.rbEnterCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbEnterCode.ForeColor = System.Drawing.Color.MediumBlue
        Me.rbEnterCode.Location = New System.Drawing.Point(23, 73)
        Me.rbEnterCode.Name = "rbEnterCode"
        Me.rbEnterCode.Size = New System.Drawing.Size(172, 20)
        Me.rbEnterCode.TabIndex = 2
        Me.rbEnterCode.Text = "Enter activation code"
        Me.rbEnterCode.UseVisualStyleBackColor = True
        '
        'rbEnterNumber
        '
        Me.rbEnterNumber.AutoSize = True
        Me.rbEnterNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbEnterNumber.ForeColor = System.Drawing.Color.MediumBlue
        Me.rbEnterNumber.Location = New System.Drawing.Point(23, 48)
        Me.rbEnterNumber.Name = "rbEnterNumber"
        Me.rbEnterNumber.Size = New System.Drawing.Size(272, 20)
        Me.rbEnterNumber.TabIndex = 1
        Me.rbEnterNumber.Text = "Enter license number and password"
        Me.rbEnterNumber.UseVisualStyleBackColor = True
        '
        'rbTrial
        '
        Me.rbTrial.AutoSize = True
        Me.rbTrial.Checked = True
        Me.rbTrial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTrial.ForeColor = System.Drawing.Color.MediumBlue
        Me.rbTrial.Location = New System.Drawing.Point(23, 23)
        Me.rbTrial.Name = "rbTrial"
        Me.rbTrial.Size = New System.Drawing.Size(162, 20)
        Me.rbTrial.TabIndex = 0
        Me.rbTrial.TabStop = True
        Me.rbTrial.Text = "Get 30-day free trial"
        Me.rbTrial.UseVisualStyleBackColor = True
        '
        'lbWarning
        '
        Me.lbWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWarning.ForeColor = System.Drawing.Color.Red
        Me.lbWarning.Location = New System.Drawing.Point(12, 275)
        Me.lbWarning.Margin = New System.Windows.Forms.Padding(3)
        Me.lbWarning.MaximumSize = New System.Drawing.Size(600, 120)
        Me.lbWarning.Name = "lbWarning"
        Me.lbWarning.Size = New System.Drawing.Size(387, 63)
        Me.lbWarning.TabIndex = 13
        Me.lbWarning.Text = "Label4"
        Me.lbWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbWarning.Visible = False
        '
        'lbAdvancedSettings
        '
        Me.lbAdvancedSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAdvancedSettings.AutoSize = True
        Me.lbAdvancedSettings.Location = New System.Drawing.Point(573, 47)
        Me.lbAdvancedSettings.Name = "lbAdvancedSettings"
        Me.lbAdvancedSettings.Size = New System.Drawing.Size(95, 13)
        Me.lbAdvancedSettings.TabIndex = 14
        Me.lbAdvancedSettings.TabStop = True
        Me.lbAdvancedSettings.Text = "Advanced settings"
        '
        'btnCloseForm
        '
        Me.btnCloseForm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseForm.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCloseForm.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseForm.Image = Global.BrireLor.My.Resources.Resources.Close24
        Me.btnCloseForm.Location = New System.Drawing.Point(652, 9)
        Me.btnCloseForm.Name = "btnCloseForm"
        Me.btnCloseForm.Size = New System.Drawing.Size(24, 24)
        Me.btnCloseForm.TabIndex = 15
        Me.btnCloseForm.UseVisualStyleBackColor = True
        '
        'lbPurchase
        '
        Me.lbPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPurchase.AutoSize = True
        Me.lbPurchase.Location = New System.Drawing.Point(16, 47)
        Me.lbPurchase.Name = "lbPurchase"
        Me.lbPurchase.Size = New System.Drawing.Size(208, 13)
        Me.lbPurchase.TabIndex = 16
        Me.lbPurchase.TabStop = True
        Me.lbPurchase.Text = "Purchase license (go to CyteNex website)"
        '
        'Activate
        '
        Me.AcceptButton = Me.btnActivate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(680, 343)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbPurchase)
        Me.Controls.Add(Me.btnCloseForm)
        Me.Controls.Add(Me.lbAdvancedSettings)
        Me.Controls.Add(Me.grpActivateWhat)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbActivated)
        Me.Controls.Add(Me.grpMethod)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.pUser)
        Me.Controls.Add(Me.pKeys)
        Me.Controls.Add(Me.pLicense)
        Me.Controls.Add(Me.lbWarning)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Activate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pLicense.ResumeLayout(False)
        Me.pLicense.PerformLayout()
        Me.pUser.ResumeLayout(False)
        Me.pUser.PerformLayout()
        Me.pKeys.ResumeLayout(False)
        Me.pKeys.PerformLayout()
        Me.grpMethod.ResumeLayout(False)
        Me.grpMethod.PerformLayout()
        Me.grpActivateWhat.ResumeLayout(False)
        Me.grpActivateWhat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbNumber As System.Windows.Forms.TextBox
    Friend WithEvents lbNumber As System.Windows.Forms.Label
    Friend WithEvents pLicense As System.Windows.Forms.Panel
    Friend WithEvents pUser As System.Windows.Forms.Panel
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents lbUser As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents lbPassword As System.Windows.Forms.Label
    Friend WithEvents pKeys As System.Windows.Forms.Panel
    Friend WithEvents tbUserKey As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbActivationCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbIndirect As System.Windows.Forms.RadioButton
    Friend WithEvents rbDirect As System.Windows.Forms.RadioButton
    Friend WithEvents lbActivated As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpActivateWhat As System.Windows.Forms.GroupBox
    Friend WithEvents rbEnterCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbEnterNumber As System.Windows.Forms.RadioButton
    Friend WithEvents rbTrial As System.Windows.Forms.RadioButton
    Friend WithEvents lbWarning As System.Windows.Forms.Label
    Friend WithEvents lbAdvancedSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCloseForm As System.Windows.Forms.Button
    Friend WithEvents lbPurchase As System.Windows.Forms.LinkLabel
End Class
