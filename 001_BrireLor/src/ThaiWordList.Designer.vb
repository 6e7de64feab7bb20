<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThaiWordList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThaiWordList))
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.LaoWords = New CustomDataGridView()
        Me.lbWarning = New System.Windows.Forms.Label()
        Me.cbThai = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lbDirty = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Thai = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Gloss = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dflt = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.LaoWords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExport
        '
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnExport.Location = New System.Drawing.Point(333, 27)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(71, 29)
        Me.btnExport.TabIndex = 8
        Me.btnExport.TabStop = False
        Me.btnExport.Text = "Export..."
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnImport.Location = New System.Drawing.Point(255, 27)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(71, 29)
        Me.btnImport.TabIndex = 7
        Me.btnImport.TabStop = False
        Me.btnImport.Text = "Import..."
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'LaoWords
        '
        Me.LaoWords.AllowUserToAddRows = False
        Me.LaoWords.AllowUserToResizeColumns = False
        Me.LaoWords.AllowUserToResizeRows = False
        Me.LaoWords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.LaoWords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Thai, Me.Lao, Me.Gloss, Me.Source, Me.dflt})
        Me.LaoWords.Location = New System.Drawing.Point(18, 73)
        Me.LaoWords.MultiSelect = False
        Me.LaoWords.Name = "LaoWords"
        Me.LaoWords.RowHeadersWidth = 25
        Me.LaoWords.Size = New System.Drawing.Size(462, 240)
        Me.LaoWords.TabIndex = 4
        '
        'lbWarning
        '
        Me.lbWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbWarning.AutoSize = True
        Me.lbWarning.BackColor = System.Drawing.Color.Ivory
        Me.lbWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbWarning.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWarning.ForeColor = System.Drawing.Color.Red
        Me.lbWarning.Location = New System.Drawing.Point(18, 324)
        Me.lbWarning.Name = "lbWarning"
        Me.lbWarning.Size = New System.Drawing.Size(52, 18)
        Me.lbWarning.TabIndex = 9
        Me.lbWarning.Text = "Label1"
        Me.lbWarning.Visible = False
        '
        'cbThai
        '
        Me.cbThai.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbThai.ForeColor = System.Drawing.Color.MediumBlue
        Me.cbThai.FormattingEnabled = True
        Me.cbThai.Location = New System.Drawing.Point(18, 30)
        Me.cbThai.Name = "cbThai"
        Me.cbThai.Size = New System.Drawing.Size(187, 27)
        Me.cbThai.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Select (or enter) Thai word"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(211, 27)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(29, 31)
        Me.btnAdd.TabIndex = 12
        Me.btnAdd.Text = "+"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lbDirty
        '
        Me.lbDirty.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbDirty.ForeColor = System.Drawing.Color.Crimson
        Me.lbDirty.Location = New System.Drawing.Point(24, 77)
        Me.lbDirty.Name = "lbDirty"
        Me.lbDirty.Size = New System.Drawing.Size(18, 16)
        Me.lbDirty.TabIndex = 13
        Me.lbDirty.Text = "l"
        Me.lbDirty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbDirty.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.DarkRed
        Me.btnClose.Location = New System.Drawing.Point(418, 27)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(62, 29)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Thai
        '
        Me.Thai.HeaderText = "Thai"
        Me.Thai.MinimumWidth = 10
        Me.Thai.Name = "Thai"
        Me.Thai.ReadOnly = True
        Me.Thai.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Thai.Visible = False
        Me.Thai.Width = 10
        '
        'Lao
        '
        Me.Lao.HeaderText = "Lao word"
        Me.Lao.Name = "Lao"
        Me.Lao.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Lao.Width = 150
        '
        'Gloss
        '
        Me.Gloss.HeaderText = "English gloss"
        Me.Gloss.Name = "Gloss"
        Me.Gloss.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Gloss.Width = 150
        '
        'Source
        '
        Me.Source.HeaderText = "Category"
        Me.Source.Name = "Source"
        Me.Source.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Source.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Source.ToolTipText = "Double-click this header to add new category"
        Me.Source.Width = 70
        '
        'dflt
        '
        Me.dflt.HeaderText = "Default"
        Me.dflt.Name = "dflt"
        Me.dflt.Width = 65
        '
        'ThaiWordList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 351)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lbDirty)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbThai)
        Me.Controls.Add(Me.lbWarning)
        Me.Controls.Add(Me.LaoWords)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ThaiWordList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Thai - Lao Dictionary"
        CType(Me.LaoWords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents LaoWords As CustomDataGridView
    Friend WithEvents lbWarning As System.Windows.Forms.Label
    Friend WithEvents cbThai As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lbDirty As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Thai As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Gloss As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents dflt As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
