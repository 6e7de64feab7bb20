<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WordProperties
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
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lbWord = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnResetSplit = New System.Windows.Forms.Button()
        Me.tbSplit = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.xbUser = New System.Windows.Forms.CheckBox()
        Me.xbOld = New System.Windows.Forms.CheckBox()
        Me.xbAlternate = New System.Windows.Forms.CheckBox()
        Me.tbSort = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnResetSort = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.tbRoman = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(169, 299)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(60, 22)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(249, 299)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(59, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lbWord
        '
        Me.lbWord.AutoSize = True
        Me.lbWord.Font = New System.Drawing.Font("Saysettha OT", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWord.ForeColor = System.Drawing.Color.DarkRed
        Me.lbWord.Location = New System.Drawing.Point(12, 9)
        Me.lbWord.Name = "lbWord"
        Me.lbWord.Size = New System.Drawing.Size(80, 34)
        Me.lbWord.TabIndex = 0
        Me.lbWord.Text = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnResetSplit)
        Me.GroupBox1.Controls.Add(Me.tbSplit)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 60)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hyphenation"
        '
        'btnResetSplit
        '
        Me.btnResetSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetSplit.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnResetSplit.FlatAppearance.BorderSize = 0
        Me.btnResetSplit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetSplit.ForeColor = System.Drawing.Color.DarkRed
        Me.btnResetSplit.Location = New System.Drawing.Point(352, -5)
        Me.btnResetSplit.Name = "btnResetSplit"
        Me.btnResetSplit.Size = New System.Drawing.Size(95, 20)
        Me.btnResetSplit.TabIndex = 5
        Me.btnResetSplit.TabStop = False
        Me.btnResetSplit.Text = "Reset to default"
        Me.btnResetSplit.UseVisualStyleBackColor = True
        '
        'tbSplit
        '
        Me.tbSplit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSplit.Font = New System.Drawing.Font("Saysettha OT", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSplit.Location = New System.Drawing.Point(6, 17)
        Me.tbSplit.Name = "tbSplit"
        Me.tbSplit.Size = New System.Drawing.Size(440, 35)
        Me.tbSplit.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlowLayoutPanel1.Controls.Add(Me.xbUser)
        Me.FlowLayoutPanel1.Controls.Add(Me.xbOld)
        Me.FlowLayoutPanel1.Controls.Add(Me.xbAlternate)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(17, 58)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(446, 25)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'xbUser
        '
        Me.xbUser.AutoSize = True
        Me.xbUser.Enabled = False
        Me.xbUser.ForeColor = System.Drawing.Color.MediumBlue
        Me.xbUser.Location = New System.Drawing.Point(3, 3)
        Me.xbUser.Name = "xbUser"
        Me.xbUser.Size = New System.Drawing.Size(74, 17)
        Me.xbUser.TabIndex = 0
        Me.xbUser.Text = "User entry"
        Me.xbUser.UseVisualStyleBackColor = True
        '
        'xbOld
        '
        Me.xbOld.AutoSize = True
        Me.xbOld.ForeColor = System.Drawing.Color.MediumBlue
        Me.xbOld.Location = New System.Drawing.Point(83, 3)
        Me.xbOld.Name = "xbOld"
        Me.xbOld.Size = New System.Drawing.Size(80, 17)
        Me.xbOld.TabIndex = 1
        Me.xbOld.Text = "Old spelling"
        Me.xbOld.UseVisualStyleBackColor = True
        '
        'xbAlternate
        '
        Me.xbAlternate.AutoSize = True
        Me.xbAlternate.ForeColor = System.Drawing.Color.MediumBlue
        Me.xbAlternate.Location = New System.Drawing.Point(169, 3)
        Me.xbAlternate.Name = "xbAlternate"
        Me.xbAlternate.Size = New System.Drawing.Size(68, 17)
        Me.xbAlternate.TabIndex = 2
        Me.xbAlternate.Text = "Alternate"
        Me.xbAlternate.UseVisualStyleBackColor = True
        '
        'tbSort
        '
        Me.tbSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSort.Font = New System.Drawing.Font("Saysettha OT", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSort.Location = New System.Drawing.Point(6, 17)
        Me.tbSort.Name = "tbSort"
        Me.tbSort.Size = New System.Drawing.Size(440, 35)
        Me.tbSort.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.btnResetSort)
        Me.GroupBox2.Controls.Add(Me.tbSort)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 161)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(452, 60)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sort as"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Font = New System.Drawing.Font("Saysettha OT", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(6, 80)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(440, 35)
        Me.TextBox1.TabIndex = 7
        '
        'btnResetSort
        '
        Me.btnResetSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetSort.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnResetSort.FlatAppearance.BorderSize = 0
        Me.btnResetSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetSort.ForeColor = System.Drawing.Color.DarkRed
        Me.btnResetSort.Location = New System.Drawing.Point(352, -5)
        Me.btnResetSort.Name = "btnResetSort"
        Me.btnResetSort.Size = New System.Drawing.Size(95, 20)
        Me.btnResetSort.TabIndex = 6
        Me.btnResetSort.TabStop = False
        Me.btnResetSort.Text = "Reset to default"
        Me.btnResetSort.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.tbRoman)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 228)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(452, 60)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Romanized "
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Font = New System.Drawing.Font("Saysettha OT", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(6, 80)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(440, 35)
        Me.TextBox2.TabIndex = 7
        '
        'tbRoman
        '
        Me.tbRoman.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRoman.Enabled = False
        Me.tbRoman.Font = New System.Drawing.Font("Saysettha OT", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbRoman.Location = New System.Drawing.Point(6, 17)
        Me.tbRoman.Name = "tbRoman"
        Me.tbRoman.Size = New System.Drawing.Size(440, 35)
        Me.tbRoman.TabIndex = 0
        '
        'WordProperties
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(476, 332)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbWord)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WordProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Word Properties"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lbWord As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbSplit As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents xbUser As System.Windows.Forms.CheckBox
    Friend WithEvents xbOld As System.Windows.Forms.CheckBox
    Friend WithEvents xbAlternate As System.Windows.Forms.CheckBox
    Friend WithEvents tbSort As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnResetSplit As System.Windows.Forms.Button
    Friend WithEvents btnResetSort As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents tbRoman As System.Windows.Forms.TextBox
End Class
