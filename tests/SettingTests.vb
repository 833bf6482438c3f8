''' <summary>
''' Settings that come back after a restart, and the settings screens that the runs rest on.
''' </summary>
Public Class SettingTests

    ''' <summary>
    ''' Only visible columns count, so hidden ones stay out of the compared headers.
    ''' </summary>
    Private Shared Function Headers(ByVal grid As DataGridView) As String()
        Return grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray()
    End Function

    <Fact>
    Public Sub SettingsComeBackAfterARestart()
        Dim input As String = Ui.Input("kept.csv", "a,b,c", "1,2,3")
        Dim main As frmMain = Ui.Start()
        Ui.Answer(Sub(f)
                      Dim d As frmInData = CType(f, frmInData)
                      d.txtFileName.Text = input
                      d.chkAuto.Checked = False
                      d.optComma.Checked = True
                      d.btnOK.PerformClick()
                  End Sub)
        main.tsbInFile.PerformClick()
        Ui.Dup(main, {1, 2, 1}, {1, 6, 4})
        ' Each sort key is {field, type, order}, so the saved keys are field 2 then field 0.
        Ui.Sort(main, {New Integer() {2, 1, 2}, New Integer() {0, 1, 1}})
        Ui.Quit(main)

        ' These globals are set apart from the saved values, so the asserts after the restart
        ' prove that the values were read back rather than left in memory.
        InFileName = ""
        fSplitCom = False
        fSplitAuto = True
        FieldType = Nothing
        FieldWhere = Nothing
        SortField = Nothing
        SortWhere = Nothing
        main = Ui.Start()
        Assert.Equal(input, InFileName)
        Assert.True(fSplitCom And Not fSplitAuto)
        Assert.Equal({1, 2, 1}, FieldType)
        Assert.Equal({1, 6, 4}, FieldWhere)
        ' The keys come back in the order they were given.
        Assert.Equal({2, 0}, SortField)
        Assert.Equal({2, 1}, SortWhere)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub ScreensHoldTheirColumnsAndStoreTheChoices()
        Dim main As frmMain = Ui.Start(Ui.Input("three.csv", "a,b,c", "1,2,3"))
        Dim seenColumns As New List(Of String())
        Ui.Answer(Sub(f)
                      Dim d As frmDupSet = CType(f, frmDupSet)
                      seenColumns.Add(Headers(d.dgvField))
                      ' After btnClear, the rows left untouched below end as type 1 and
                      ' aggregation 4 in the asserts.
                      d.btnClear.PerformClick()
                      ' Chosen in the cell's list, as a user does: the edit commits the text.
                      d.dgvField.CurrentCell = d.dgvField.Item(1, 0)
                      d.dgvField.BeginEdit(False)
                      ' Index 1 of the type list stores type 2, as FieldType(0) shows below.
                      CType(d.dgvField.EditingControl, ComboBox).SelectedIndex = 1
                      d.dgvField.EndEdit()
                      ' Choose(grid, column, row, value): column 1 is the type and column 2 the
                      ' aggregation, as the asserts map them onto FieldType and FieldWhere.
                      Choose(d.dgvField, 2, 0, 6)
                      Choose(d.dgvField, 1, 2, 4)
                      Choose(d.dgvField, 2, 2, 1)
                      ' btnNext stores the choices before the next screen opens, so cancelling
                      ' that screen keeps them.
                      d.btnNext.PerformClick()
                  End Sub, Press("キャンセル"))
        main.tsbDup.PerformClick()
        Assert.Equal({2, 1, 4}, FieldType)
        Assert.Equal({6, 4, 1}, FieldWhere)

        Ui.Answer(Sub(f)
                      Dim d As frmSortSet = CType(f, frmSortSet)
                      d.btnAllDel.PerformClick()
                      ' Removing every key and then adding every field makes each field a key, one
                      ' row each, in field order.
                      d.btnAllAdd.PerformClick()
                      seenColumns.Add(Headers(d.dgvField))
                      d.dgvField.CurrentCell = d.dgvField.Item(0, 1)
                      ' Removing row 1 drops field b, so the Choose calls on row 1 set field 2's
                      ' key.
                      d.btnDel.PerformClick()
                      Choose(d.dgvField, 1, 1, 3)
                      Choose(d.dgvField, 2, 1, 2)
                      d.btnNext.PerformClick()
                  End Sub, Press("キャンセル"))
        main.tsbSort.PerformClick()
        Assert.Equal({"項目名", "データ型", "集計方法"}, seenColumns(0))
        Assert.Equal({"項目名", "データ型", "並び替え順"}, seenColumns(1))
        Assert.Equal({0, 2}, SortField)
        Assert.Equal({1, 3}, SortType)
        Assert.Equal({1, 2}, SortWhere)
        ' The type chosen on the sort screen is written back to the field settings as well.
        Assert.Equal(3, FieldType(2))
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub ScreensRefuseChoicesThatCannotRun()
        Dim main As frmMain = Ui.Start(Ui.Input("checks.csv", "a,b", "1,2"))
        Dim ok As Action(Of Form) = Press("OK")
        ' A field with no aggregation yet, as an .xls input leaves a new field, shows an empty cell.
        FieldWhere(1) = 0
        Ui.Answer(Sub(f)
                      Dim d As frmDupSet = CType(f, frmDupSet)
                      d.btnNext.PerformClick()
                      ' Type 4 with aggregation 2 raises the memo-type message; type 1 with
                      ' aggregation 7 raises the numeric-only message.
                      Choose(d.dgvField, 1, 1, 4)
                      Choose(d.dgvField, 2, 1, 2)
                      d.btnNext.PerformClick()
                      Choose(d.dgvField, 1, 1, 1)
                      Choose(d.dgvField, 2, 1, 7)
                      d.btnNext.PerformClick()
                      ' With aggregations 4 and 5, the screen finds no key field.
                      Choose(d.dgvField, 2, 0, 4)
                      Choose(d.dgvField, 2, 1, 5)
                      d.btnNext.PerformClick()
                      d.btnCancel.PerformClick()
                  End Sub, ok, ok, ok, ok)
        main.tsbDup.PerformClick()
        ' Saved keys beyond the fields of this input show no row, and nothing to remove.
        SortField = {5}
        SortType = {1}
        SortWhere = {1}
        Ui.Answer(Sub(f)
                      Dim d As frmSortSet = CType(f, frmSortSet)
                      d.btnDel.PerformClick()
                      d.btnAllDel.PerformClick()
                      d.btnNext.PerformClick()
                      d.btnCancel.PerformClick()
                  End Sub, ok)
        main.tsbSort.PerformClick()
        ' The list holds each screen's caption, followed by the messages it raised in order.
        Assert.Equal({"★かんたん重複ソート★ - 削除条件設定", "集計方法を選択してください。",
                      "データ型が「メモ」の場合は、集計方法に集計関数を指定できません。",
                      "データ型が「数値」以外の場合は、集計方法に「合計/平均」を指定できません。",
                      "キーとなる項目が指定されていません。",
                      "★かんたん重複ソート★ - 並び替え条件設定", "並び替えのキーとなる項目を選択してください。"}, Ui.Seen)
        Ui.Quit(main)
    End Sub

End Class
