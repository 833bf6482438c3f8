Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' Starts the program's main window as its start does, and answers the modal windows that it opens
''' while a test drives it, one queued answer per window, in turn.
''' </summary>
Module Ui
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    Private ReadOnly pending As New Queue(Of Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private timer As Timer
    Private timerThread As Threading.Thread
    ''' <summary>
    ''' The text of each modal window answered: a message box's message, else the window's title.
    ''' </summary>
    Public ReadOnly Seen As New List(Of String)

    ''' <summary>
    ''' Opens frmMain with the given command line arguments after DupCheck.exe.
    ''' </summary>
    Public Function Start(ParamArray args As String()) As frmMain
        Dim argv As New List(Of String) From {"DupCheck.exe"}
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray())
        Seen.Clear()
        Dim main As New frmMain()
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Closes the main window, answering its 終了しますか？ with OK.
    ''' </summary>
    Public Sub Quit(ByVal main As frmMain)
        Answer(Press("OK"))
        main.Close()
        main.Dispose()
    End Sub

    Public Sub Answer(ParamArray actions As Action(Of Form)())
        For Each action As Action(Of Form) In actions
            pending.Enqueue(action)
        Next
        ' A timer ticks on the thread that made it: each test thread gets its own.
        If timer Is Nothing OrElse timerThread IsNot Threading.Thread.CurrentThread Then
            timerThread = Threading.Thread.CurrentThread
            timer = New Timer() With {.Interval = 50}
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Clicks the button of that text, on the window or inside its containers.
    ''' </summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) FindButton(f, text).PerformClick()
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then Return CType(c, Button)
            Dim inner As Button = FindButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A window with no answer queued is cancelled, so that a test fails rather than hangs.
    ''' </summary>
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso handled.Add(f) Then
                Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(If(message Is Nothing, f.Text, CStr(message.GetValue(f))))
                Dim action As Action(Of Form) = If(pending.Count > 0, pending.Dequeue(), Sub(w) w.Close())
                f.BeginInvoke(New Action(Sub() Perform(action, f)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A failing answer is recorded in Seen and closes its window.
    ''' </summary>
    Private Sub Perform(ByVal action As Action(Of Form), ByVal f As Form)
        Try
            action(f)
        Catch ex As Exception
            Seen.Add("answer failed: " & ex.ToString())
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a file of test input in the encoding that the program reads.
    ''' </summary>
    Public Function Input(ByVal name As String, ParamArray lines As String()) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "input")
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, name)
        System.IO.File.WriteAllLines(file, lines, System.Text.Encoding.Default)
        Return file
    End Function

    ''' <summary>
    ''' The work database and the log, where the program keeps them.
    ''' </summary>
    Public ReadOnly Property WorkDatabase As String
        Get
            Return Path.Combine(Path.GetTempPath(), "dupcheck.mdb")
        End Get
    End Property

    Public ReadOnly Property Log As String
        Get
            Return Path.Combine(Directory.GetCurrentDirectory(), "DupCheck-動作ログ.txt")
        End Get
    End Property

    ''' <summary>
    ''' Sets a combo cell of a settings screen as choosing the code's text in its list does.
    ''' </summary>
    Public Sub Choose(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer, ByVal code As Integer)
        grid.Item(column, row).Value = ComboText(grid.Columns(column), code)
    End Sub

    ''' <summary>
    ''' Removes duplicates through frmDupSet, frmOutData and the closing box, with a data type and an
    ''' aggregation code per field; answers for the windows between come after. Returns the output.
    ''' </summary>
    Public Function Dup(ByVal main As frmMain, ByVal types As Integer(), ByVal wheres As Integer(), ParamArray between As Action(Of Form)()) As String()
        Answer(Sub(f)
                   Dim d As frmDupSet = CType(f, frmDupSet)
                   For i As Integer = 0 To types.Length - 1
                       Choose(d.dgvField, 1, i, types(i))
                       Choose(d.dgvField, 2, i, wheres(i))
                   Next
                   d.btnNext.PerformClick()
               End Sub)
        Return Export(main, main.tsbDup, between)
    End Function

    ''' <summary>
    ''' Sorts through frmSortSet, frmOutData and the closing box, by (field, data type, order) keys.
    ''' </summary>
    Public Function Sort(ByVal main As frmMain, ByVal keys As Integer()(), ParamArray between As Action(Of Form)()) As String()
        Answer(Sub(f)
                   Dim d As frmSortSet = CType(f, frmSortSet)
                   d.btnAllDel.PerformClick()
                   For Each key As Integer() In keys
                       d.lbFields.SelectedItem = d.lbFields.Items.Cast(Of String)().First(Function(s) s.StartsWith(String.Format("F{0:000}", key(0) + 1)))
                       d.btnAdd.PerformClick()
                       Dim row As Integer = d.dgvField.Rows.Count - 1
                       Choose(d.dgvField, 1, row, key(1))
                       Choose(d.dgvField, 2, row, key(2))
                   Next
                   d.btnNext.PerformClick()
               End Sub)
        Return Export(main, main.tsbSort, between)
    End Function

    Private Function Export(ByVal main As frmMain, ByVal button As ToolStripButton, ByVal between As Action(Of Form)()) As String()
        File.Delete(main.lblOutFile.Text)
        Answer(Press("実行 >>"))
        Answer(between)
        Answer(Press("OK"))
        button.PerformClick()
        Return If(File.Exists(main.lblOutFile.Text), File.ReadAllLines(main.lblOutFile.Text), Nothing)
    End Function
End Module
