<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutLicenses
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
        Me.wbLicense = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'wbLicense
        '
        Me.wbLicense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbLicense.Location = New System.Drawing.Point(0, 0)
        Me.wbLicense.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbLicense.Name = "wbLicense"
        Me.wbLicense.Size = New System.Drawing.Size(632, 574)
        Me.wbLicense.TabIndex = 0
        '
        'frmAboutLicenses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(632, 574)
        Me.Controls.Add(Me.wbLicense)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutLicenses"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About CyteNex 8 Licensed Editions"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbLicense As System.Windows.Forms.WebBrowser
End Class
