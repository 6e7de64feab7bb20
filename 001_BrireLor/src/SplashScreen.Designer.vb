<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen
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
        Me.lbCaption = New System.Windows.Forms.Label()
        Me.lbVersion = New System.Windows.Forms.Label()
        Me.lbSupplier = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tmClose = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbCaption
        '
        Me.lbCaption.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lbCaption.Location = New System.Drawing.Point(10, 20)
        Me.lbCaption.Name = "lbCaption"
        Me.lbCaption.Size = New System.Drawing.Size(380, 40)
        Me.lbCaption.TabIndex = 0
        Me.lbCaption.Text = MYCAPTION
        Me.lbCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbVersion
        '
        Me.lbVersion.Location = New System.Drawing.Point(10, 70)
        Me.lbVersion.Name = "lbVersion"
        Me.lbVersion.Size = New System.Drawing.Size(380, 20)
        Me.lbVersion.TabIndex = 1
        Me.lbVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbSupplier
        '
        Me.lbSupplier.Location = New System.Drawing.Point(10, 100)
        Me.lbSupplier.Name = "lbSupplier"
        Me.lbSupplier.Size = New System.Drawing.Size(380, 20)
        Me.lbSupplier.TabIndex = 2
        Me.lbSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(160, 135)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'tmClose
        '
        Me.tmClose.Interval = 3000
        '
        'SplashScreen
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(400, 175)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.Controls.Add(Me.lbCaption)
        Me.Controls.Add(Me.lbVersion)
        Me.Controls.Add(Me.lbSupplier)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "SplashScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MYCAPTION
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbCaption As System.Windows.Forms.Label
    Friend WithEvents lbVersion As System.Windows.Forms.Label
    Friend WithEvents lbSupplier As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tmClose As System.Windows.Forms.Timer
End Class
