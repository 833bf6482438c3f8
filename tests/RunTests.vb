Imports System.IO

''' <summary>
''' Duplicate removal, sort, import errors, stopping and compaction, with the work database's rules
''' that the runs rest on.
''' </summary>
Public Class RunTests

    <Fact>
    Public Sub RemovingDuplicatesWritesOneLinePerKey()
        Dim main As frmMain = Ui.Start(Ui.Input("dup.csv", "name,city,n", "abc,Tokyo,1", "xyz,Osaka,2", "abc,Tokyo,3", "abc,Kyoto,4"))
        Dim output As String() = Ui.Dup(main, {1, 1, 2}, {1, 1, 6})
        Assert.Equal({"name,city,n", "abc,Tokyo,4", "xyz,Osaka,2", "abc,Kyoto,4"}, output)
        Assert.Matches("入力データ\s+4件, エラーデータ =\s+0件, 出力データ =\s+3件", Ui.Seen.Last())
        Assert.Contains("DELETE Nomal End", File.ReadAllText(Log))

        ' A name typed over the one browsed to is asked about when that file exists.
        Dim done As String = main.lblOutFile.Text
        Dim shown As frmOutData = Nothing
        Ui.Answer(Press("次へ >>"), Sub(f)
                                       Dim o As frmOutData = CType(f, frmOutData)
                                       shown = o
                                       o.btnOpen.PerformClick()
                                       o.txtFileName.Text = done
                                       o.btnOk.PerformClick()
                                       o.btnCancel.PerformClick()
                                   End Sub, Sub(f)
                                                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = done & ".new"
                                                Press("Save")(f)
                                            End Sub, Press("No"))
        main.tsbDup.PerformClick()
        ' Let go with the windows that it owns, before Mono's finalizers could lay it out after GDI+ is gone.
        shown.Dispose()
        Assert.Equal("ファイル " & done & "は既に存在します。" & vbCr & "置き換えますか？", Ui.Seen.Last())
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub GroupsFollowJetRules()
        ' Keys differing only in case are one group; Max of a number and of a date is not the text's
        ' maximum; First and Last are by input order.
        Dim main As frmMain = Ui.Start(Ui.Input("rules.csv", "name,n,when,first,last",
            "b,9,2020/9/1,b1,b1", "A,10,2020/10/1,a1,a1", "B,10,2020/10/1,b2,b2", "a,9,2020/9/1,a2,a2"))
        Dim output As String() = Ui.Dup(main, {1, 2, 3, 1, 1}, {1, 2, 2, 4, 5})
        Assert.Equal(3, output.Length)
        Assert.Equal("b,10,2020/10/1,b1,b2", output(1).ToLower())
        Assert.Equal("a,10,2020/10/1,a1,a2", output(2).ToLower())
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub SortingByTwoKeysOneDescending()
        Dim main As frmMain = Ui.Start(Ui.Input("sort.csv", "name,n", "b,9", "a,10", "c,9", "a,9"))
        Dim output As String() = Ui.Sort(main, {New Integer() {1, 2, 2}, New Integer() {0, 1, 1}})
        Assert.Equal({"name,n", "a,10", "a,9", "b,9", "c,9"}, output)
        Assert.Matches("出力データ =\s+4件", Ui.Seen.Last())
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub SortingByDateReadsTheDates()
        Dim main As frmMain = Ui.Start(Ui.Input("dates.csv", "when,x", "2020/10/1,a", "2020-09-15,b", "2020/9/1,c"))
        Dim output As String() = Ui.Sort(main, {New Integer() {0, 3, 1}})
        Assert.Equal({"when,x", "2020/9/1,c", "2020-09-15,b", "2020/10/1,a"}, output)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub RefusedLinesOpenTheErrorDialog()
        ' Line 3 is not a number for the Integer field; line 5 has too few fields.
        Dim main As frmMain = Ui.Start(Ui.Input("bad.csv", "id,name", "1,a", "x,b", "2,c", "3"))
        Dim shown As New List(Of String)
        Dim record As Func(Of String, Action(Of Form)) = Function(button) Sub(f)
                                                                            Dim e As frmError = CType(f, frmError)
                                                                            shown.Add(e.txtData.Text & "|" & e.lblErrorMsg.Text.Split(CChar(vbCr)).Last() & "|" & e.txtSQL.Text)
                                                                            Press(button)(f)
                                                                        End Sub
        ' Skip: the second refused line passes with no dialog.
        Dim output As String() = Ui.Dup(main, {2, 1}, {4, 1}, record("以降のエラーを無視"))
        Assert.Equal({"x,b|Line = 3|INSERT INTO T_Data VALUES(2, 'x', 'b');"}, shown)
        Assert.Equal({"id,name", "1,a", "2,c"}, output)
        Assert.Matches("入力データ\s+4件, エラーデータ =\s+2件, 出力データ =\s+2件", Ui.Seen.Last())
        ' Continue asks again at the next refused line; stop ends the run.
        output = Ui.Dup(main, {2, 1}, {4, 1}, record("続行"), record("中止"))
        Assert.Equal("3|Line = 5|INSERT INTO T_Data VALUES(4, '3');", shown.Last())
        Assert.Equal("処理は中断されました。", Ui.Seen.Last())
        Assert.Null(output)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub EscEndsTheRunAndExportsCompactTheWorkDatabase()
        Dim lines As New List(Of String) From {"n,x"}
        For i As Integer = 1 To 1500
            lines.Add(i & ",some text to fill the work database " & i)
        Next
        Dim big As String = Ui.Input("big.csv", lines.ToArray())
        Dim main As frmMain = Ui.Start(big)
        Dim whileWriting As Boolean = False
        Dim stopper As New Timer() With {.Interval = 20}
        AddHandler stopper.Tick, Sub()
                                     If whileWriting And WriteCnt = 0 Then Return
                                     For Each f As frmAbort In Application.OpenForms.OfType(Of frmAbort)().ToList()
                                         stopper.Stop()
                                         ' Esc, as the keyboard hands it to the focused 中止 button.
                                         GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.btnAbort, {New KeyEventArgs(Keys.Escape)})
                                     Next
                                 End Sub
        stopper.Start()
        Assert.Null(Ui.Sort(main, {New Integer() {0, 2, 1}}))
        Assert.Equal("処理は中断されました。", Ui.Seen.Last())
        Assert.InRange(ReadCnt, 0, 1499)
        ' A stop while the output is written leaves a cut-short file and says so.
        whileWriting = True
        stopper.Start()
        Assert.InRange(Ui.Sort(main, {New Integer() {0, 2, 1}}).Length, 2, 1500)
        Assert.Equal("処理は中断されました。", Ui.Seen.Last())

        ' The big table is dropped at the next run, and the compaction after its export frees its pages.
        Assert.Equal(1501, Ui.Sort(main, {New Integer() {0, 2, 1}}).Length)
        Dim full As Long = New FileInfo(WorkDatabase).Length
        Ui.Quit(main)
        main = Ui.Start(Ui.Input("small.csv", "n,x", "2,b", "1,a"))
        Assert.Equal({"n,x", "1,a", "2,b"}, Ui.Sort(main, {New Integer() {0, 2, 1}}))
        Assert.InRange(New FileInfo(WorkDatabase).Length, 1, full \ 4)
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "newdupcheck.mdb")))
        Ui.Quit(main)
    End Sub

End Class
