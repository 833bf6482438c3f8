Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window's start, its command line, its openers and its close.
''' </summary>
Public Class StartTests

    Private ReadOnly today As String = Now.ToString("yyyyMMdd")

    <Fact>
    Public Sub StartCopiesTheWorkDatabaseAndWaitsForAnInput()
        ' The work database is deleted so the start has to create it anew.
        File.Delete(WorkDatabase)
        Dim main As frmMain = Ui.Start()
        Assert.True(File.Exists(WorkDatabase))
        Assert.StartsWith("*** DupCheck Start ***", File.ReadAllLines(Log)(0))
        Assert.Equal("入力ファイルを選択してください", main.tslStatus.Text)
        ' Dup, sort and check stay disabled until an input is loaded.
        Assert.False(main.tsbDup.Enabled Or main.tsbSort.Enabled Or main.tsbCheck.Enabled)
        ' A new work database holds no File settings: a header line and tabs are assumed.
        Assert.True(fFirstRec And fSplitTab)
        Assert.Empty(Ui.Seen)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub StartWithAnInputOnTheCommandLine()
        Dim lines As New List(Of String) From {"name" & vbTab & "age"}
        For i As Integer = 1 To 105
            lines.Add("n" & i & vbTab & i)
        Next
        Dim input As String = Ui.Input("cmd.txt", lines.ToArray())
        Dim main As frmMain = Ui.Start(input)
        Assert.True(fSplitTab)
        Assert.Equal("F002 (age)", main.dgvData.Columns(1).HeaderText)
        ' The 106 lines hold a header and 105 records; the grid shows only the first 100, so row
        ' 99 holds n100.
        Assert.Equal(100, main.dgvData.Rows.Count)
        Assert.Equal("n100", main.dgvData.Item(0, 99).Value)
        ' A tab input keeps ".txt" in the output name, while the comma input of the input tests
        ' gets ".csv".
        Assert.Equal(input.Replace("cmd.txt", "cmd_" & today & ".txt"), main.lblOutFile.Text)
        Assert.True(main.tsbDup.Enabled And main.tsbSort.Enabled)
        Ui.Quit(main)

        ' A second command-line argument is taken as the output name as given.
        main = Ui.Start(input, "given.csv")
        Assert.Equal("given.csv", OutFileName)
        Ui.Quit(main)

        Ui.Answer(Press("OK"))
        main = Ui.Start(input & ".missing")
        Assert.Equal({"指定されたファイルが見つかりません。"}, Ui.Seen)
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub ClosingAsksAndLogsTheEnd()
        Dim main As frmMain = Ui.Start()
        ' Cancel keeps the window open; the question is asked again at the final close, hence two
        ' entries below.
        Ui.Answer(Press("Cancel"))
        main.Close()
        Assert.True(main.Visible)
        Ui.Quit(main)
        Assert.Equal({"終了しますか？", "終了しますか？"}, Ui.Seen)
        Assert.StartsWith("*** DupCheck End ***", File.ReadAllLines(Log).Last())
    End Sub

    <Fact>
    Public Sub CheckHelpAndHomePageGoToTheDesktopOpener()
        Dim bin As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bin")).FullName
        Dim opened As String = Path.Combine(bin, "opened")
        ' The script appends its first argument to "opened", and putting its folder first on PATH
        ' makes the openers call it instead of the desktop's.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & opened & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & bin & "/xdg-open").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))

        ' The space in the name checks that the opener receives the whole path as one argument.
        Dim main As frmMain = Ui.Start(Ui.Input("open me.csv", "a,b", "1,2"))
        ' A sort run first, so the output file exists for tsbCheck to open.
        Ui.Sort(main, {New Integer() {0, 1, 1}})
        main.tsbCheck.PerformClick()
        main.tsbHelp.PerformClick()
        main.tsbHomePage.PerformClick()
        ' Polls for up to 100 × 50 ms, five seconds, until all three lines are written.
        For i As Integer = 1 To 100
            If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 3 Then Exit For
            Threading.Thread.Sleep(50)
        Next
        ' The three openers run side by side, so their lines come in any order.
        Assert.Equal({main.lblOutFile.Text, "http://www.vendor.example/", "http://www.vendor.example/seihin/DupCheck/DupCheck-Manual.html"}, File.ReadAllLines(opened).OrderBy(Function(l) l, StringComparer.Ordinal))
        Ui.Quit(main)
    End Sub

    <Fact>
    Public Sub OutputButtonPicksTheOutputFile()
        Dim input As String = Ui.Input("pick.csv", "a,b", "1,2")
        Dim main As frmMain = Ui.Start(input)
        Dim chosen As String = Path.Combine(Path.GetDirectoryName(input), "picked.csv")
        Ui.Answer(Sub(f)
                      ' The save dialog's path box is its only ComboBox with the DropDown style.
                      f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = chosen
                      Press("Save")(f)
                  End Sub)
        main.pbOutSansyou.PerformClick()
        Assert.Equal(chosen, main.lblOutFile.Text)
        Assert.Equal(chosen, OutFileName)
        Ui.Quit(main)
    End Sub

End Class
