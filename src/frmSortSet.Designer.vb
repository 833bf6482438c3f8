<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbFields = New System.Windows.Forms.ListBox
        Me.dgvField = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnAllDel = New System.Windows.Forms.Button
        Me.btnAllAdd = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        CType(Me.dgvField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbFields
        '
        Me.lbFields.FormattingEnabled = True
        Me.lbFields.ItemHeight = 12
        Me.lbFields.Location = New System.Drawing.Point(17, 30)
        Me.lbFields.Name = "lbFields"
        Me.lbFields.Size = New System.Drawing.Size(145, 208)
        Me.lbFields.TabIndex = 0
        '
        'dgvField
        '
        Me.dgvField.AllowUserToAddRows = False
        Me.dgvField.AllowUserToDeleteRows = False
        Me.dgvField.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvField.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvField.Location = New System.Drawing.Point(233, 30)
        Me.dgvField.Name = "dgvField"
        Me.dgvField.RowHeadersVisible = False
        Me.dgvField.RowTemplate.Height = 21
        Me.dgvField.Size = New System.Drawing.Size(324, 208)
        Me.dgvField.TabIndex = 5
        '
        'Column1
        '
        Me.Column1.HeaderText = "項目名"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 120
        '
        'Column2
        '
        Me.Column2.HeaderText = "フィールド型"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column2.Width = 90
        '
        'Column3
        '
        Me.Column3.HeaderText = "並替え条件"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.Width = 120
        '
        'Column4
        '
        Me.Column4.HeaderText = "FieldNo"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Visible = False
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(173, 51)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(46, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = ">"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnAllDel
        '
        Me.btnAllDel.Location = New System.Drawing.Point(173, 201)
        Me.btnAllDel.Name = "btnAllDel"
        Me.btnAllDel.Size = New System.Drawing.Size(46, 23)
        Me.btnAllDel.TabIndex = 4
        Me.btnAllDel.Text = "<<"
        Me.btnAllDel.UseVisualStyleBackColor = True
        '
        'btnAllAdd
        '
        Me.btnAllAdd.Location = New System.Drawing.Point(173, 84)
        Me.btnAllAdd.Name = "btnAllAdd"
        Me.btnAllAdd.Size = New System.Drawing.Size(46, 23)
        Me.btnAllAdd.TabIndex = 2
        Me.btnAllAdd.Text = ">>"
        Me.btnAllAdd.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(173, 171)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(46, 23)
        Me.btnDel.TabIndex = 3
        Me.btnDel.Text = "<"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(477, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(396, 256)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "次へ  >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'frmSortSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 301)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnAllAdd)
        Me.Controls.Add(Me.btnAllDel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.dgvField)
        Me.Controls.Add(Me.lbFields)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSortSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSortSet"
        CType(Me.dgvField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbFields As System.Windows.Forms.ListBox
    Friend WithEvents dgvField As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnAllDel As System.Windows.Forms.Button
    Friend WithEvents btnAllAdd As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
