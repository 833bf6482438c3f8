''' <summary>
''' A dialog where the user picks which fields become sort keys and sets each key's data type and
''' ascending or descending order. The list box shows the fields not yet chosen, and the grid shows
''' the chosen keys. The wFieldView flags keep the two apart: each add or delete flips a flag and
''' then FieldNameView rebuilds the list from those flags. On load, the grid is filled from the
''' shared SortField, SortType and SortWhere arrays. The Next button writes the grid back into those
''' arrays in row order, and also into FieldType.
''' </summary>
Public Class frmSortSet

    ''' <summary>
    ''' Display labels indexed by field number. They use the same format as the list items, so the
    ''' text of a selected item can be matched back to its field number.
    ''' </summary>
    Private wFieldName() As String
    ''' <summary>
    ''' True while a field is still offered in the list box, and false while it sits as a row in the
    ''' grid.
    ''' </summary>
    Private wFieldView() As Boolean

    Private Sub frmSortSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "★かんたん重複ソート★ - 並び替え条件設定"
        ' Mono's combo cell makes the form's BindingContext at its first edit, and the grid then rebinds,
        ' ending that edit with the cell emptied; made here, before any edit.
        Me.BindingContext = New BindingContext()

        ' Data type choices, with the code held in Value and the label in Display. The same codes
        ' are stored in SortType and FieldType.
        Dim wField As New DataTable("FieldList")
        wField.Columns.Add("Display", GetType(String))
        wField.Columns.Add("Value", GetType(Integer))
        wField.Rows.Add("文字列", 1)
        wField.Rows.Add("数値", 2)
        wField.Rows.Add("日付", 3)
        wField.Rows.Add("メモ", 4)

        Dim wSort As New DataTable("SortList")
        wSort.Columns.Add("Display", GetType(String))
        wSort.Columns.Add("Value", GetType(Integer))
        wSort.Rows.Add("昇順", 1)
        wSort.Rows.Add("降順", 2)

        Dim wField2 As New DataGridViewComboBoxColumn
        wField2.DataPropertyName = "FieldType"
        ComboList(wField2, wField)
        wField2.HeaderText = "データ型"
        ' The combo column is inserted at the designer column's index before that
        ' column is removed, so index 1 stays the data type, index 2 the sort order and index 3
        ' the hidden field number.
        dgvField.Columns.Insert(dgvField.Columns(1).Index, wField2)
        dgvField.Columns.Remove("Column2")

        Dim wSort2 As New DataGridViewComboBoxColumn
        wSort2.DataPropertyName = "SelField"
        ComboList(wSort2, wSort)
        wSort2.HeaderText = "並び替え順"
        dgvField.Columns.Insert(dgvField.Columns(2).Index, wSort2)
        dgvField.Columns.Remove("Column3")

        ' ReDim's bound is inclusive, so with FieldCnt as the last field index each array holds
        ' FieldCnt + 1 entries.
        ReDim wFieldName(FieldCnt)
        ReDim wFieldView(FieldCnt)

        For i = 0 To FieldCnt
            ' "{0,3:000}" zero-pads the 1-based number, so index 0 with name "A" gives "F001 (A)".
            ' FieldNameView must build the identical text or btnAdd finds no match.
            wFieldName(i) = String.Format("F{0,3:000} ({1})", i + 1, FieldName(i))
            wFieldView(i) = True
        Next

        If IsNothing(SortField) = False Then
            For i = 0 To SortField.Length - 1
                ' A stored key whose field number exceeds FieldCnt is dropped, which keeps the
                ' indexing into wFieldName and wFieldView in range.
                If SortField(i) <= FieldCnt Then
                    dgvField.Rows.Add(wFieldName(SortField(i)), ComboText(wField2, SortType(i)), ComboText(wSort2, SortWhere(i)), SortField(i))
                    wFieldView(SortField(i)) = False
                End If
            Next
        End If
        ' With no key shown, there is nothing to remove.
        If dgvField.Rows.Count = 0 Then
            btnDel.Enabled = False
            btnAllDel.Enabled = False
        End If

        FieldNameView()

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If lbFields.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' Labels carry a unique number prefix, so at most one entry matches. A new row starts with
        ' code 1 in both combos, which is 文字列 and 昇順.
        For i = 0 To FieldCnt
            If wFieldName(i) = lbFields.SelectedItem Then
                wFieldView(i) = False
                dgvField.Rows.Add(lbFields.SelectedItem, ComboText(dgvField.Columns(1), 1), ComboText(dgvField.Columns(2), 1), i)
            End If
        Next

        FieldNameView()
        If lbFields.Items.Count = 0 Then
            btnAdd.Enabled = False
            btnAllAdd.Enabled = False
        End If
        btnDel.Enabled = True
        btnAllDel.Enabled = True
    End Sub

    Private Sub btnAllAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllAdd.Click
        For i = 0 To FieldCnt
            If wFieldView(i) = True Then
                dgvField.Rows.Add(wFieldName(i), ComboText(dgvField.Columns(1), 1), ComboText(dgvField.Columns(2), 1), i)
                wFieldView(i) = False
            End If
        Next

        FieldNameView()
        btnAdd.Enabled = False
        btnAllAdd.Enabled = False
        btnDel.Enabled = True
        btnAllDel.Enabled = True
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' The row holding the current cell is removed, and the field number in its hidden column
        ' puts that field back in the list.
        Dim selno As Integer = dgvField.CurrentCell.RowIndex

        wFieldView(dgvField.Item(3, selno).Value) = True
        dgvField.Rows.RemoveAt(selno)
        FieldNameView()
        btnAdd.Enabled = True
        btnAllAdd.Enabled = True
        If dgvField.Rows.Count = 0 Then
            btnDel.Enabled = False
            btnAllDel.Enabled = False
        End If
    End Sub

    Private Sub btnAllDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDel.Click
        dgvField.Rows.Clear()


        For i = 0 To FieldCnt
            wFieldView(i) = True
        Next

        FieldNameView()
        btnAdd.Enabled = True
        btnAllAdd.Enabled = True
        btnDel.Enabled = False
        btnAllDel.Enabled = False

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' At least one key row is required. Otherwise the shared arrays are left as they were.
        If dgvField.Rows.Count = 0 Then
            MessageBox.Show("並び替えのキーとなる項目を選択してください。", "★かんたん重複ソート★")
            Exit Sub
        End If

        ' The arrays are resized to the row count and refilled, so grid row i becomes key i.
        Dim dgcnt As Integer = dgvField.Rows.Count
        dgcnt -= 1
        ReDim SortField(dgcnt)
        ReDim SortType(dgcnt)
        ReDim SortWhere(dgcnt)
        For i = 0 To dgcnt
            SortField(i) = dgvField.Item(3, i).Value
            SortType(i) = ComboCode(dgvField.Item(1, i))
            SortWhere(i) = ComboCode(dgvField.Item(2, i))
            ' The chosen type is also stored against the field itself in FieldType, indexed by
            ' field number.
            FieldType(dgvField.Item(3, i).Value) = ComboCode(dgvField.Item(1, i))
        Next

        ' Only this path sets OK. Cancel closes without it, so the caller sees a non-OK result and
        ' the arrays are unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub dgvField_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvField.CellEnter
        Dim tDataGrid As DataGridView = DirectCast(sender, DataGridView)
        If TypeOf tDataGrid.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
            ' Sending F4 opens the combo's dropdown as soon as its cell is entered.
            SendKeys.Send("{f4}")
        End If
    End Sub

    ''' <summary>
    ''' The list is rebuilt from scratch in field-number order, so a returned field goes back to its
    ''' original position.
    ''' </summary>
    Private Sub FieldNameView()
        ' フィールド名のリストにデータを表示する

        'フィールド名のリストの内容を消去する
        lbFields.Items.Clear()
        'フィールド名のリストにデータを設定する
        For i As Integer = 0 To FieldCnt
            If wFieldView(i) = True Then
                lbFields.Items.Add(String.Format("F{0,3:000} ({1})", i + 1, FieldName(i)))
            End If
        Next
    End Sub

End Class
