<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TCPLink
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TCPLink))
        Me.TCPIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TCPIconMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExitItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TCPIconMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TCPIcon
        '
        Me.TCPIcon.ContextMenuStrip = Me.TCPIconMenu
        Me.TCPIcon.Icon = CType(resources.GetObject("TCPIcon.Icon"), System.Drawing.Icon)
        Me.TCPIcon.Text = "CyteNex 8 TCP Link"
        Me.TCPIcon.Visible = True
        '
        'TCPIconMenu
        '
        Me.TCPIconMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigItem, Me.ExitItem})
        Me.TCPIconMenu.Name = "TCPIconMenu"
        Me.TCPIconMenu.ShowImageMargin = False
        Me.TCPIconMenu.Size = New System.Drawing.Size(128, 70)
        '
        'ExitItem
        '
        Me.ExitItem.Name = "ExitItem"
        Me.ExitItem.Size = New System.Drawing.Size(127, 22)
        Me.ExitItem.Text = "Exit"
        '
        'ConfigItem
        '
        Me.ConfigItem.Name = "ConfigItem"
        Me.ConfigItem.Size = New System.Drawing.Size(127, 22)
        Me.ConfigItem.Text = "Setup..."
        '
        'TCPLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 161)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TCPLink"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "CyteNex 8 TCP Link for InDesign"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TCPIconMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TCPIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TCPIconMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExitItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigItem As System.Windows.Forms.ToolStripMenuItem

End Class
