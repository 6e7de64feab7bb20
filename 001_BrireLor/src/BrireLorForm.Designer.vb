<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrireLor
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LaoIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents LaoIconMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaoDictionaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LaoOnOffMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaoHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WrapOnOffMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThaiLaoWordListMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhoneticOnOffMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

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

    ' Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BrireLor))
        Me.LaoIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.LaoIconMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LaoOnOffMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WrapOnOffMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhoneticOnOffMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LaoDictionaryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThaiLaoWordListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.LaoHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaoIconMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'LaoIcon
        '
        Me.LaoIcon.ContextMenuStrip = Me.LaoIconMenu
        Me.LaoIcon.Icon = CType(resources.GetObject("LaoIcon.Icon"), System.Drawing.Icon)
        Me.LaoIcon.Text = "BrireLor"
        Me.LaoIcon.Visible = True
        '
        'LaoIconMenu
        '
        Me.LaoIconMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LaoOnOffMenuItem, Me.WrapOnOffMenuItem, Me.PhoneticOnOffMenuItem, Me.ToolStripSeparator1, Me.LaoDictionaryMenuItem, Me.ThaiLaoWordListMenuItem, Me.UserSettingsMenuItem, Me.ToolStripSeparator3, Me.LaoHelpMenuItem, Me.AboutMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.LaoIconMenu.Margin = New System.Windows.Forms.Padding(1)
        Me.LaoIconMenu.Name = "LaoIconMenu"
        Me.LaoIconMenu.ShowCheckMargin = True
        Me.LaoIconMenu.ShowImageMargin = False
        Me.LaoIconMenu.Size = New System.Drawing.Size(184, 220)
        '
        'LaoOnOffMenuItem
        '
        Me.LaoOnOffMenuItem.Name = "LaoOnOffMenuItem"
        Me.LaoOnOffMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.LaoOnOffMenuItem.Text = "Lao On/Off"
        '
        'WrapOnOffMenuItem
        '
        Me.WrapOnOffMenuItem.Name = "WrapOnOffMenuItem"
        Me.WrapOnOffMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.WrapOnOffMenuItem.Text = "Word Wrap"
        '
        'PhoneticOnOffMenuItem
        '
        Me.PhoneticOnOffMenuItem.Name = "PhoneticOnOffMenuItem"
        Me.PhoneticOnOffMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.PhoneticOnOffMenuItem.Text = "Phonetic Entry"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(180, 6)
        '
        'LaoDictionaryMenuItem
        '
        Me.LaoDictionaryMenuItem.Name = "LaoDictionaryMenuItem"
        Me.LaoDictionaryMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.LaoDictionaryMenuItem.Text = "Lao Word List..."
        '
        'ThaiLaoWordListMenuItem
        '
        Me.ThaiLaoWordListMenuItem.Enabled = False
        Me.ThaiLaoWordListMenuItem.Name = "ThaiLaoWordListMenuItem"
        Me.ThaiLaoWordListMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ThaiLaoWordListMenuItem.Text = "Thai-Lao Word List..."
        '
        'UserSettingsMenuItem
        '
        Me.UserSettingsMenuItem.Name = "UserSettingsMenuItem"
        Me.UserSettingsMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.UserSettingsMenuItem.Text = "User Settings..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(180, 6)
        '
        'LaoHelpMenuItem
        '
        Me.LaoHelpMenuItem.Name = "LaoHelpMenuItem"
        Me.LaoHelpMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.LaoHelpMenuItem.Text = "CyteNex 8 Help..."
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AboutMenuItem.Text = "About BrireLor..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(180, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'BrireLor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(0, 0)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BrireLor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "CyteNex for Windows 8"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.LaoIconMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
