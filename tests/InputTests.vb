Imports System.IO

''' <summary>
''' Choosing the input in frmInData.
''' </summary>
Public Class InputTests

    ''' <summary>
    ''' The input mixes tabs and commas, so the comma split chosen below decides the fields:
    ''' "x\ty,z" becomes "x\ty" and "z", and the last line carries one field more than the rest.
    ''' </summary>
    <Fact>
    Public Sub ChoosingATextInput()
        Dim input As String = Ui.Input("chosen.txt", "x" & vbTab & "y,z", "1" & vbTab & "2,3", "4" & vbTab & "5,6", "7" & vbTab & "8,9,10")
        ' The main window first holds a 30-column input with its current cell on the last column,
        ' so choosing the three-column input replaces a grid whose current cell lies far past the
        ' new column count.
        Dim main As frmMain = Ui.Start(Ui.Input("wide.csv", New String(","c, 29), New String(","c, 29)))
        main.dgvData.CurrentCell = main.dgvData(29, 0)
        ' The dialog is filled three times: a missing name and a file with no data each raise a
        ' message that one of the two OK answers closes, and only the third name is taken.
        Ui.Answer(Sub(f)
                      Dim d As frmInData = CType(f, frmInData)
                      d.txtFileName.Text = input & ".missing"
                      d.btnOK.PerformClick()
                      ' A file of the single line "a,b", read with the dialog's settings as they
                      ' stand, gives the no-data message asserted below.
                      d.txtFileName.Text = Ui.Input("one.csv", "a,b")
                      d.btnOK.PerformClick()
                      d.txtFileName.Text = input
                      ' With chkFirst off, the first line is data, so "x\ty" is the first of the
                      ' four grid rows while its "z" still shows in the header.
                      d.chkFirst.Checked = False
                      d.chkAuto.Checked = False
                      d.optComma.Checked = True
                      d.btnOK.PerformClick()
                  End Sub, Press("OK"), Press("OK"))
        main.tsbInFile.PerformClick()
        Assert.Equal({"★かんたん重複ソート★ - 入力ファイルの選択", "ファイルが見つかりません。確認してください。",
                      "データがありません。ファイルを確認してください。"}, Ui.Seen)
        Assert.Equal(input, main.lblInFile.Text)
        ' The output name is the input's base name, then "_" and today as yyyyMMdd, then ".csv"
        ' because the comma split was chosen: chosen.txt becomes chosen_yyyyMMdd.csv.
        Assert.Equal(input.Replace("chosen.txt", "chosen_" & Now.ToString("yyyyMMdd") & ".csv"), main.lblOutFile.Text)
        Assert.Equal("F002 (z)", main.dgvData.Columns(1).HeaderText)
        Assert.Equal({"x" & vbTab & "y", "1" & vbTab & "2", "4" & vbTab & "5", "7" & vbTab & "8"}, main.dgvData.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.Equal("表示は、入力データの先頭100件のみです。", main.tslStatus.Text)
        ' Draws the grid off screen so that painting runs over the rebuilt columns.
        main.dgvData.DrawToBitmap(New Drawing.Bitmap(main.dgvData.Width, main.dgvData.Height), main.dgvData.ClientRectangle)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub ChoosingAnExcelSheet()
        ' Book.xls: sheets Data and Other; Data has an empty header cell, a repeated row and an empty first cell.
        Dim book As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "input")).FullName, "Book.xls")
        ' The workbook is copied to a temp folder and opened from there through the file dialog.
        File.Copy("Book.xls", book, True)
        Dim sheets As New List(Of String)
        Dim main As frmMain = Ui.Start()
        ' Clearing these makes the sheet's fields count as new, so the asserts below see the
        ' defaults they are given.
        FieldType = Nothing
        FieldWhere = Nothing
        Ui.Answer(Sub(f)
                      Dim d As frmInData = CType(f, frmInData)
                      d.chkFirst.Checked = True
                      ' btnOpen shows the file dialog that the second answer fills; cmbSheet then
                      ' lists the workbook's sheet names.
                      d.btnOpen.PerformClick()
                      sheets.AddRange(d.cmbSheet.Items.Cast(Of String)())
                      d.cmbSheet.SelectedIndex = 0
                      d.btnOK.PerformClick()
                  End Sub, Sub(f)
                               ' The file dialog's path box is its only ComboBox with the DropDown
                               ' style.
                               f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = book
                               Press("Open")(f)
                           End Sub)
        main.tsbInFile.PerformClick()
        Assert.Equal({"Data", "Other"}, sheets)
        ' The empty header cell is named by its position, F002, because chkFirst takes the first
        ' row as names.
        Assert.Equal({"name", "F002", "city"}, FieldName)
        ' New fields get the defaults that a text input gives them.
        Assert.Equal({1, 1, 1}, FieldType)
        Assert.Equal({4, 4, 4}, FieldWhere)
        Assert.Equal({"a", "1", "Tokyo"}, main.dgvData.Rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
        Assert.Equal(4, main.dgvData.Rows.Count)
        ' The repeated row is written once, and the empty first cell comes out as an empty field.
        Assert.Equal({"name,F002,city", "a,1,Tokyo", "b,2,Osaka", ",3,Nagoya"}, Ui.Dup(main, {1, 1, 1}, {1, 1, 1}))
        Ui.Quit(main)
    End Sub

End Class
