<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportThai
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
        Me.lbLists = New System.Windows.Forms.Label()
        Me.cbLists = New System.Windows.Forms.ComboBox()
        Me.xbClear = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbLists
        '
        Me.lbLists.Location = New System.Drawing.Point(12, 15)
        Me.lbLists.Name = "lbLists"
        Me.lbLists.Size = New System.Drawing.Size(110, 20)
        Me.lbLists.TabIndex = 0
        Me.lbLists.Text = "Entries to export:"
        '
        'cbLists
        '
        Me.cbLists.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLists.Location = New System.Drawing.Point(125, 12)
        Me.cbLists.Name = "cbLists"
        Me.cbLists.Size = New System.Drawing.Size(163, 21)
        Me.cbLists.TabIndex = 1
        '
        'xbClear
        '
        Me.xbClear.Location = New System.Drawing.Point(12, 45)
        Me.xbClear.Name = "xbClear"
        Me.xbClear.Size = New System.Drawing.Size(276, 20)
        Me.xbClear.TabIndex = 2
        Me.xbClear.Text = "Remove exported entries from the list"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(122, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(208, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'ExportThai
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(300, 117)
        Me.Controls.Add(Me.lbLists)
        Me.Controls.Add(Me.cbLists)
        Me.Controls.Add(Me.xbClear)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportThai"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Thai-Lao word list"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbLists As System.Windows.Forms.Label
    Friend WithEvents cbLists As System.Windows.Forms.ComboBox
    Friend WithEvents xbClear As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
