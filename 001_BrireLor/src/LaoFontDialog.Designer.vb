<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LaoFontDialog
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
        Me.dgFonts = New System.Windows.Forms.DataGridView()
        Me.FontName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Substitute = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FontScale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.dgFonts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgFonts
        '
        Me.dgFonts.AllowUserToAddRows = False
        Me.dgFonts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgFonts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FontName, Me.CodeID, Me.Substitute, Me.FontScale})
        Me.dgFonts.Location = New System.Drawing.Point(12, 12)
        Me.dgFonts.Name = "dgFonts"
        Me.dgFonts.ReadOnly = True
        Me.dgFonts.RowHeadersVisible = False
        Me.dgFonts.Size = New System.Drawing.Size(476, 200)
        Me.dgFonts.TabIndex = 0
        '
        'FontName
        '
        Me.FontName.HeaderText = "Font"
        Me.FontName.Name = "FontName"
        Me.FontName.ReadOnly = True
        '
        'CodeID
        '
        Me.CodeID.HeaderText = "Code"
        Me.CodeID.Name = "CodeID"
        Me.CodeID.ReadOnly = True
        '
        'Substitute
        '
        Me.Substitute.HeaderText = "Substitute"
        Me.Substitute.Name = "Substitute"
        Me.Substitute.ReadOnly = True
        '
        'FontScale
        '
        Me.FontScale.HeaderText = "Scale"
        Me.FontScale.Name = "FontScale"
        Me.FontScale.ReadOnly = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(408, 222)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 25)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'LaoFontDialog
        '
        Me.AcceptButton = Me.btnClose
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(500, 258)
        Me.Controls.Add(Me.dgFonts)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LaoFontDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lao Fonts"
        CType(Me.dgFonts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgFonts As System.Windows.Forms.DataGridView
    Friend WithEvents FontName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Substitute As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FontScale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
