' Shows a dialog where each field gets a data type and an aggregation method for duplicate
' removal, using shared arrays FieldName, FieldType, FieldWhere and FieldCnt that this form reads
' and writes. Load builds two code lookup tables and swaps the designer placeholder columns for
' combo columns. It then fills one row per field from the arrays. Clear resets the arrays and rows
' to defaults. Next checks each row, writes the chosen codes back and closes with OK. Cancel
' closes without saving.
Imports System.Data.OleDb

Public Class frmDupSet

    '***************************************************************************************************
    '*  フォーム読み込み処理
    '***************************************************************************************************
    Private Sub frmDupSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sel1 As DataGridViewComboBoxColumn                      'コンボボックスオブジェクト(Data Types)
        Dim sel2 As DataGridViewComboBoxColumn                      'コンボボックスオブジェクト(Selection Field)
        ' Data type codes are 1 to 4. Next accepts only code 2 for sum and average, and rejects
        ' code 4 for maximum and minimum.
        Dim dt1 As DataTable = New DataTable("FieldList")           'データテーブル(データ項目用)
        Dim dt2 As DataTable                                        'データテーブル(集計方法用)
        Dim cnt As Integer

        Me.Text = "★かんたん重複ソート★ - 削除条件設定"
        ' Mono's combo cell makes the form's BindingContext at its first edit, and the grid then rebinds,
        ' ending that edit with the cell emptied; made here, before any edit.
        Me.BindingContext = New BindingContext()

        '既存のコンボボックス列を一旦取り消す
        With Me.dgvField

            'Display要素とValue要素の二列を持つDataTableを作成する
            dt1.Columns.Add("Display", GetType(String))             'テキスト("文字列"..etc)
            dt1.Columns.Add("Value", GetType(Integer))              'データ型

            dt1.Rows.Add(New Object() {"文字列", 1})
            dt1.Rows.Add(New Object() {"数値", 2})
            dt1.Rows.Add(New Object() {"日付", 3})
            dt1.Rows.Add(New Object() {"メモ", 4})

            'Display要素とValue要素の二列を持つDataTableを作成する
            dt2 = New DataTable("WhereList")
            dt2.Columns.Add("Display", GetType(String))             'テキスト("最大値"..etc)
            dt2.Columns.Add("Value", GetType(Integer))              '集計方法

            ' Method code 1 marks a row as a key and is what Next counts. Codes 2, 3, 6 and 7 are
            ' restricted by data type. Code 4 is the default that Clear applies.
            dt2.Rows.Add(New Object() {"キーとする", 1})
            dt2.Rows.Add(New Object() {"最大値", 2})
            dt2.Rows.Add(New Object() {"最小値", 3})
            dt2.Rows.Add(New Object() {"最初のデータ", 4})
            dt2.Rows.Add(New Object() {"最後のデータ", 5})
            dt2.Rows.Add(New Object() {"合計", 6})
            dt2.Rows.Add(New Object() {"平均", 7})
            dt2.Rows.Add(New Object() {"カウント", 8})

            'コンボボックスの設定(データ型)
            sel1 = New DataGridViewComboBoxColumn
            sel1.DataPropertyName = "FieldType"                     'データテーブル(既存)との項目名の関連付け
            ComboList(sel1, dt1)                                    'コンボボックス用データの設定(表示用データ)
            ' Each combo column is inserted at its placeholder's index, and then the placeholder
            ' is removed. This leaves the type combo at index 1 and the method combo at index 2,
            ' and every handler reads cells by those two indexes.
            sel1.HeaderText = "データ型"

            'コンボボックスを追加する
            Me.dgvField.Columns.Insert(Me.dgvField.Columns(1).Index, sel1)

            'コンボボックス列(Column2)を削除する
            Me.dgvField.Columns.Remove("Column2")

            'コンボボックスの設定(集計方法)
            sel2 = New DataGridViewComboBoxColumn
            sel2.DataPropertyName = "SelField"                      'データテーブル(既存)との項目名の関連付け
            ComboList(sel2, dt2)                                    'コンボボックス用データの設定(表示用データ)
            sel2.HeaderText = "集計方法"

            'コンボボックスを追加する
            Me.dgvField.Columns.Insert(Me.dgvField.Columns(2).Index, sel2)

            'コンボボックス列(Column3)を削除する
            Me.dgvField.Columns.Remove("Column3")

            '現在の行をすべて削除
            Me.dgvField.Rows.Clear()

            'データ数分行う
            For cnt = 0 To FieldCnt

                '名称をセット
                Me.dgvField.Rows.Add(New Object() {FieldName(cnt)})

                '既存の設定を表示
                Me.dgvField.Item(1, cnt).Value = ComboText(sel1, FieldType(cnt))     'データ型
                ' The loop runs 0 To FieldCnt inclusive, so FieldCnt is the last index and
                ' FieldCnt + 1 rows are added in array order. ComboText turns each stored code
                ' into the cell value of the matching combo.
                Me.dgvField.Item(2, cnt).Value = ComboText(sel2, FieldWhere(cnt))    '集計方法

            Next cnt
        End With
    End Sub


    '***************************************************************************************************
    '*  設定 - 初期化ボタン
    '***************************************************************************************************
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim cnt As Integer

        '現在の行をすべて削除
        Me.dgvField.Rows.Clear()

        'データ数分行う
        For cnt = 0 To FieldCnt

            ' The reset is written straight into the shared arrays, not saved later as Next does.
            ' A Cancel after Clear therefore leaves every field at type 1 and method 4.
            FieldType(cnt) = 1
            FieldWhere(cnt) = 4

            '再度セットする
            Me.dgvField.Rows.Add(New Object() {FieldName(cnt)})

            ' The columns are reached by index because sel1 and sel2 are local to Load. The
            ' columns at these indexes are the same combo columns that Load set up.
            Me.dgvField.Item(1, cnt).Value = ComboText(Me.dgvField.Columns(1), FieldType(cnt))     'データ型
            Me.dgvField.Item(2, cnt).Value = ComboText(Me.dgvField.Columns(2), FieldWhere(cnt))    '集計方法
        Next cnt
    End Sub

    '***************************************************************************************************
    '*  次へボタン
    '***************************************************************************************************
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' keyCnt counts rows whose method code is 1. At least one such row is required before
        ' anything is saved.
        Dim keyCnt As Integer = 0
        Dim cnt As Integer

        '全行チェック
        For cnt = 0 To Me.dgvField.Rows.Count - 1

            '選択されていなかったらエラー
            If ComboCode(Me.dgvField.Item(2, cnt)) = 0 Then
                ' An empty combo cell's code is 0, so a row with no choice stops here.
                MessageBox.Show("集計方法を選択してください。", "★かんたん重複ソート★")
                ' Moving CurrentCell onto the combo cell also fires CellEnter, which opens its
                ' drop-down so the user can choose right away.
                Me.dgvField.CurrentCell = Me.dgvField.Item(2, cnt)
                Return
            End If

            ' Codes 1, 4, 5 and 8 pass for any data type. For example, a row with type 1 and
            ' method 6 fails the check under Case 6, 7 and shows the numeric-only message.
            Select Case ComboCode(Me.dgvField.Item(2, cnt))
                Case 1
                    keyCnt = keyCnt + 1
                Case 2, 3                               'MAX or MIN
                    If ComboCode(Me.dgvField.Item(1, cnt)) = 4 Then
                        MessageBox.Show("データ型が「メモ」の場合は、集計方法に集計関数を指定できません。", "★かんたん重複ソート★")
                        Me.dgvField.CurrentCell = Me.dgvField.Item(2, cnt)
                        Return
                    End If
                Case 6, 7                               'SUM or AVG
                    If ComboCode(Me.dgvField.Item(1, cnt)) <> 2 Then
                        MessageBox.Show("データ型が「数値」以外の場合は、集計方法に「合計/平均」を指定できません。", "★かんたん重複ソート★")
                        Me.dgvField.CurrentCell = Me.dgvField.Item(2, cnt)
                        Return
                    End If
            End Select
        Next cnt

        'キーがなければエラー
        If keyCnt = 0 Then
            MessageBox.Show("キーとなる項目が指定されていません。", "★かんたん重複ソート★")
            Me.dgvField.CurrentCell = Me.dgvField.Item(2, 0)
            Return
        End If

        ' The rows are saved only once every check has passed, so Cancel after a refused Next
        ' keeps the settings as they were.
        For cnt = 0 To Me.dgvField.Rows.Count - 1
            '各項目の条件設定をPublic変数へ保存
            FieldType(cnt) = ComboCode(Me.dgvField.Item(1, cnt))     'データ型
            ' Row index matches the array index because Load and Clear add rows in array order.
            FieldWhere(cnt) = ComboCode(Me.dgvField.Item(2, cnt))    '集計方法
        Next cnt

        ' Setting DialogResult on a modal form closes it. The caller then sees OK and can read the
        ' updated arrays.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    '***************************************************************************************************
    '*  キャンセルボタン
    '***************************************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Close does not set DialogResult here, and a modal form closed this way reports Cancel.
        ' The arrays keep whatever they held before.
        Me.Close()

    End Sub

    
    '********************************************************************************************
    '* コントロール - 行ヘッダー描画
    '********************************************************************************************
    Private Sub dgvField_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvField.RowPostPaint
        ' The rectangle starts at the row's left edge and spans the header width minus 4, so
        ' right-aligned text sits just inside the header's border.
        Dim head_Rect As Rectangle
        Dim head_Str As String

        'データグリッドビューの行ヘッダーの描画範囲を決定する
        head_Rect = New Rectangle(e.RowBounds.Location.X, _
                                    e.RowBounds.Location.Y, _
                                    sender.RowHeadersWidth - 4, _
                                    sender.Rows(e.RowIndex).Height)

        '行番号を描画(行と行ヘッダーの幅を変更している場合に正しくなるよう調整が入っています)
        ' "{0,3:000}" と指定することでint型で0を先頭に3桁の Format にできます
        head_Str = String.Format("F{0,3:000}", e.RowIndex + 1)
        ' The label is "F" plus the 1-based row number padded to three digits, so row index 0
        ' draws "F001" and index 11 draws "F012". Members are reached through the untyped sender,
        ' so they are resolved at run time.
        TextRenderer.DrawText(e.Graphics, head_Str, _
                                sender.RowHeadersDefaultCellStyle.Font, _
                                head_Rect, sender.RowHeadersDefaultCellStyle.ForeColor, _
                                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
    End Sub

    Private Sub dgvField_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvField.CellEnter
        Dim dgv As DataGridView
        dgv = CType(sender, DataGridView)
        ' Only the two combo columns qualify, so entering the name column in column 0 does
        ' nothing.
        If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
            ' Sending F4 opens the combo's drop-down list as soon as a combo cell is entered,
            ' which saves the user an extra click.
            SendKeys.Send("{f4}")
        End If

    End Sub

End Class
