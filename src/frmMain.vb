' Runs a Windows Forms tool that removes duplicate rows from, or sorts, a delimited text file or
' an .xls sheet and writes the result as comma-separated text. The chosen input is previewed in
' dgvData, up to 100 rows. A run then copies the input into the Jet table T_Data in a working
' database under the temp folder, queries it with SQL built from the per-field settings, and
' writes each result row to OutFileName. File, duplicate and sort settings persist in T_Setting
' between sessions. Module-level state such as InFileName, FieldCnt, FieldType, FieldWhere,
' SortField, fFirstRec and fStop is shared by every step. A timer keeps an embedded browser on
' rotating CM pages.
Imports System.IO
Imports System.Diagnostics.Process

Public Class frmMain
    Public UserName As String
    Public PassWd As String

    ''' <summary>
    ''' Upper bound on data rows read per run. DataReader and ExcelRead stop once ReadCnt reaches
    ''' 5000, so later rows never reach T_Data.
    ''' </summary>
    Private SLIMIT As Integer = 5000
    ''' <summary>
    ''' Progress window, created anew for each run in btnGo_Click. DataImport hides it while an
    ''' error dialog is up and shows it again afterwards.
    ''' </summary>
    Private fAbort As frmAbort
    Dim cm_cnt = 0 'CMを表示するタイミングのカウンタ
    Dim timecnt = 0 '他のページに移ってから一定時間後にCMを表示させるためのカウンタ
    ''' <summary>
    ''' Last address handed off to the system opener by Timer1_Tick. It is kept so each new address
    ''' is opened only once.
    ''' </summary>
    Dim prev_open_url

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim args As String()
        UserName = "SAMPLE"
        PassWd = "-1"

        'ユーザー登録チェック
        If CheckAuth() = False Then
        End If
        Me.Text = "★かんたん重複ソート★ 重複データ削除/データ並べ替え ソフト"
        ' ApplPath must be set before the first MakeLogList call, because the log file is written
        ' under it. It also locates the InitMDB.mdb template that OpenMDB copies.
        ApplPath = System.IO.Directory.GetCurrentDirectory
        MakeLogList("First")
        ' GetTempPath ends with a separator, so GetDirectoryName returns the temp folder itself.
        ' The "\dupcheck.mdb" suffix added later then forms the full path.
        MDBPath = System.IO.Path.GetDirectoryName(System.IO.Path.GetTempPath())
        ' The working database must be open before ReadSetting runs, because every setting is read
        ' from T_Setting through MDBConn.
        If OpenMDB() = False Then
            MsgBox("エラーのためプログラムを終了します")
            End
        End If

        lblInFile.Text = ""
        lblOutFile.Text = ""

        tslStatus.Text = "入力ファイルを選択してください"
        tsbDup.Enabled = False
        tsbSort.Enabled = False
        tsbCheck.Enabled = False

        ' The FILE settings may load InFileName and the split flags from the last session. The
        ' command-line handling below can still override them.
        ReadSetting("FILE")
        ReadSetting("DELETE")
        ReadSetting("SORT")

        Timer1.Interval = 500
        Timer1.Enabled = True

        ' The first CM page is requested before the window shows. Timer1_Tick then rotates or
        ' replaces it.
        show_cm()

        Me.Show()
        MakeLogList("frmMain_Load", Environment.CommandLine)
        args = Environment.GetCommandLineArgs
        ' args(0) is the program itself. args(1) is the input file and the optional args(2) is the
        ' output file.
        If args.Length > 1 Then
            lblInFile.Text = args(1)
            If args.Length > 2 Then
                lblOutFile.Text = args(2)
                OutFileName = args(2)
            Else
                ' With no output argument, "_" plus the date as yyyyMMdd is inserted before the
                ' input's extension, so "list.txt" becomes "list_yyyyMMdd.txt". Unlike
                ' InFile_Click, the extension is kept here.
                OutFileName = args(1).Insert(args(1).Length - Path.GetExtension(args(1)).Length, String.Format("_{0,4:0000}{1,2:00}{2,2:00}", Now.Year, Now.Month, Now.Day))
                lblOutFile.Text = OutFileName
            End If

            If System.IO.File.Exists(lblInFile.Text) = True Then

                InFileName = lblInFile.Text
                ' Command-line input is always treated as text with a header line and an
                ' automatically detected delimiter. ReadFirstRec then sets the split flags and
                ' field layout.
                fFirstRec = True
                fSplitAuto = True

                ' The run buttons are enabled only when the delimiter was detected and a second
                ' line exists. Otherwise the label shows the path, but nothing can be run.
                If ReadFirstRec() = True Then
                    InDataView()
                    tsbDup.Enabled = True
                    tsbSort.Enabled = True
                End If
            Else
                MessageBox.Show("指定されたファイルが見つかりません。", "★かんたん重複ソート★")
            End If
        End If

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel keeps the form open. Only on OK is the working database closed and the end of the
        ' session logged.
        If MessageBox.Show("終了しますか？", "★かんたん重複ソート★", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
        Else
            MDBConn.Close()
            MakeLogList("End")
        End If
    End Sub

    Private Sub tsbInFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInFile.Click
        InFile_Click()
    End Sub

    Sub InFile_Click()

        ' The previous input name is kept so a change of file can be detected after the dialog,
        ' which sets InFileName itself.
        Dim FileName As String = InFileName
        Dim fInFile As New DupCheck.frmInData
        If fInFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A new input invalidates the old output name and the "check output" button, because
            ' that output belonged to the previous file.
            If InFileName <> FileName Then
                OutFileName = ""
                lblOutFile.Text = ""
                tsbCheck.Enabled = False
            End If

            If dgvData.RowCount > 0 Then dgvData.CurrentCell = dgvData(0, 0)
            dgvData.Rows.Clear()
            lblInFile.Text = InFileName

            tsbDup.Enabled = True
            tsbSort.Enabled = True
            ' The chosen file and its split settings are saved right away, so the next start
            ' reopens them through ReadSetting("FILE").
            WriteSetting("FILE")

            ' Only the extension ".xls", in any case, goes through the Excel provider. Any other
            ' name is read as delimited text.
            If LCase(Path.GetExtension(InFileName)) = ".xls" Then
                ExcelView()
            Else
                InDataView()
            End If

            tslStatus.Text = "表示は、入力データの先頭100件のみです。"

            ' The date suffix is inserted before the extension, and the next line then forces
            ' ".csv". So "book.xls" becomes "book_yyyyMMdd.csv", which matches the comma-joined
            ' lines DataExport writes.
            OutFileName = InFileName.Insert(InFileName.Length - Path.GetExtension(InFileName).Length, String.Format("_{0,4:0000}{1,2:00}{2,2:00}", Now.Year, Now.Month, Now.Day))
            OutFileName = OutFileName.Substring(0, OutFileName.Length - Path.GetExtension(OutFileName).Length) + ".csv"
            lblOutFile.Text = OutFileName

        End If
        fInFile.Dispose()
    End Sub

    Private Sub tsbDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDup.Click

        ' ApplKind selects the GROUP BY branch in MakeSQL and the "Dup" rows in WriteSetting. It
        ' is cleared again after the run or on cancel.
        ApplKind = "DELETE"
        OutFileName = lblOutFile.Text
        Dim wRtn As System.Windows.Forms.DialogResult
        ' wRtn starts as DialogResult.None, so the loop runs at least once. Abort or Retry from
        ' the output dialog match no exit test and return to the settings dialog, while OK or
        ' Cancel leave.
        While Not (wRtn = Windows.Forms.DialogResult.Cancel Or _
        wRtn = Windows.Forms.DialogResult.OK)
            Dim fDupSet As New DupCheck.frmDupSet
            ' Cancelling the settings dialog sets wRtn to Cancel and ends the loop without saving.
            ' Confirming saves the duplicate settings before the output dialog opens.
            If fDupSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
                WriteSetting(ApplKind)
                Dim fDupCnt As New DupCheck.frmOutData
                wRtn = fDupCnt.ShowDialog()
                Select Case wRtn
                    Case Windows.Forms.DialogResult.OK
                        lblOutFile.Text = OutFileName
                        btnGo_Click()
                    Case Windows.Forms.DialogResult.Cancel
                        ApplKind = ""
                    Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Retry
                End Select
            Else
                wRtn = Windows.Forms.DialogResult.Cancel
            End If
        End While

    End Sub

    Private Sub tsbSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSort.Click

        ' Same dialog loop as tsbDup_Click, but with ApplKind "SORT". MakeSQL then builds an ORDER
        ' BY query, and WriteSetting stores the "Sort" rows.
        ApplKind = "SORT"
        OutFileName = lblOutFile.Text
        Dim wRtn As System.Windows.Forms.DialogResult
        While Not (wRtn = Windows.Forms.DialogResult.Cancel Or _
        wRtn = Windows.Forms.DialogResult.OK)
            Dim fSortSet As New DupCheck.frmSortSet
            If fSortSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
                WriteSetting(ApplKind)
                Dim fDupCnt As New DupCheck.frmOutData
                wRtn = fDupCnt.ShowDialog()
                Select Case wRtn
                    Case Windows.Forms.DialogResult.OK
                        lblOutFile.Text = OutFileName
                        btnGo_Click()
                    Case Windows.Forms.DialogResult.Cancel
                        ApplKind = ""
                    Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Retry
                End Select
            Else
                wRtn = Windows.Forms.DialogResult.Cancel
            End If
        End While
    End Sub

    Private Sub tsbCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCheck.Click
        ' Start is Process.Start through the file-level import. Mono opens no document or address
        ' itself, so the output is handed to the desktop's opener, xdg-open, in its associated program.
        Start("xdg-open", """" & OutFileName & """")
    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click

        Start("xdg-open", "http://www.vendor.example/seihin/DupCheck/DupCheck-Manual.html")

    End Sub

    Private Sub tsbHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHomePage.Click
        Start("xdg-open", "http://www.vendor.example/")
    End Sub

    Private Sub dgvData_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvData.RowPostPaint
        Dim rowNumber As Integer = e.RowIndex + 1
        If fFirstRec = True Then
            rowNumber += 1
        End If
        ' The row header area is painted over with the number right-aligned, inset 4 pixels from
        ' the header's right edge.
        Dim rect As Rectangle = New Rectangle(e.RowBounds.Location.X, _
          e.RowBounds.Location.Y, _
          sender.RowHeadersWidth - 4, _
          sender.Rows(e.RowIndex).Height)
        TextRenderer.DrawText(e.Graphics, _
        rowNumber.ToString(), _
        sender.RowHeadersDefaultCellStyle.Font, _
        rect, _
        sender.RowHeadersDefaultCellStyle.ForeColor, _
        TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Shows up to 100 data lines of the delimited input in dgvData. Each line is split on tab or
    ''' comma as fSplitTab says, and the header line is skipped when fFirstRec is set. The columns
    ''' are built once, from FieldCnt and FieldName, when the first data line arrives. The return
    ''' value is never assigned, so callers get False.
    ''' </summary>
    Private Function InDataView() As Boolean
        '先頭100件を画面に表示
        Dim rdr As System.IO.StreamReader
        Dim fFirst As Boolean
        Dim cnt As Integer
        Dim splitData As String()
        Dim i As Integer
        Dim hd_str As String
        Dim wHead As Boolean = True
        Try
            fFirst = fFirstRec
            cnt = 0
            rdr = New System.IO.StreamReader(InFileName, System.Text.Encoding.Default)

            ' Stops at end of file or after 100 displayed rows. A header line skipped through
            ' fFirst does not count toward the 100.
            While Not (rdr.Peek = -1 Or cnt >= 100)
                If fFirst = True Then
                    rdr.ReadLine()
                    fFirst = False
                Else
                    If fSplitTab = True Then
                        splitData = Split(rdr.ReadLine, vbTab)
                    Else
                        splitData = Split(rdr.ReadLine, ",")
                    End If
                    If wHead = True Then
                        dgvData.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        If fFirstRec = True Then
                            dgvData.TopLeftHeaderCell.Value = "1"
                        Else
                            dgvData.TopLeftHeaderCell.Value = ""
                        End If

                        'DataGridViewの列数を設定する
                        dgvData.ColumnCount = FieldCnt + 1
                        '列見出しの設定を行う
                        For i = 0 To FieldCnt
                            ' Column headers take the form "F001 (name)", so the 3-digit field
                            ' number matches the T_Data column names built by TableCreate and
                            ' MakeSQL.
                            hd_str = String.Format("F{0,3:000} ({1})", i + 1, FieldName(i))
                            dgvData.Columns(i).HeaderText = hd_str
                            dgvData.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                        Next i
                        wHead = False

                    End If
                    ' Extra fields beyond FieldCnt are dropped so the row fits the column count. A
                    ' shorter line fills only its leading cells.
                    If splitData.GetUpperBound(0) > FieldCnt Then ReDim Preserve splitData(FieldCnt)
                    dgvData.Rows.Add(splitData)
                    cnt = cnt + 1
                End If
            End While
            ' Reached when the file is empty or holds only the header line.
            If cnt = 0 Then
                MessageBox.Show("入力データがありません。処理を中止します。", "★かんたん重複ソート★")
            End If
            rdr.Close()
        Catch ex As Exception
            ' On any failure the grid is left with no columns, so a half-built preview is never
            ' shown, and the file is let go.
            dgvData.ColumnCount = 0
            If rdr IsNot Nothing Then rdr.Close()
            MakeLogList("InDataView", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' The .xls counterpart of InDataView. It reads the sheet InSheetName through the Jet OLE DB
    ''' provider and shows up to 100 rows. Every row must supply at least FieldCnt + 1 cells.
    ''' Otherwise myReader(i) throws, and the catch clears the grid columns.
    ''' </summary>
    Private Function ExcelView() As Boolean
        '先頭100件を画面に表示
        Dim fFirst As Boolean
        Dim wHead As Boolean = True
        Dim i As Integer
        Dim hd_str As String
        Dim cnt As Integer
        Try
            fFirst = fFirstRec
            cnt = 0
            Dim myConn1 As New System.Data.OleDb.OleDbConnection()
            ' HDR=NO returns the sheet's first row as data. The header row is skipped by fFirst
            ' instead.
            myConn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & InFileName & "; Extended Properties=""Excel 8.0;HDR=NO;"""


            '接続
            myConn1.Open()

            'サンプルテーブルのレコードを抽出するためのSQL文
            Dim mySelectQuery As String
            ' Jet addresses a worksheet as a table named after the sheet with a trailing "$", in
            ' square brackets.
            mySelectQuery = "SELECT * FROM [" & InSheetName & "$]"

            dgvData.Rows.Clear()
            dgvData.Columns.Clear()

            Dim myCommand As New System.Data.OleDb.OleDbCommand(mySelectQuery, myConn1)
            Dim myReader As System.Data.OleDb.OleDbDataReader = _
                myCommand.ExecuteReader()
            ' The And is not short-circuited, so Read runs once more even after 100 rows are
            ' shown. That extra row is not displayed.
            While myReader.Read And cnt < 100
                If fFirst = True Then
                    fFirst = Not fFirst
                Else
                    If wHead = True Then

                        'DataGridViewの列数を設定する
                        dgvData.ColumnCount = FieldCnt + 1
                        '列見出しの設定を行う
                        For i = 0 To FieldCnt
                            hd_str = String.Format("F{0,3:000} ({1})", i + 1, FieldName(i))
                            dgvData.Columns(i).HeaderText = hd_str
                            dgvData.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                        Next i
                        wHead = False
                    End If
                    ' Each cell is converted with ToString, so DBNull or empty cells appear as
                    ' empty strings.
                    Dim data(FieldCnt) As String
                    For i = 0 To FieldCnt
                        data(i) = myReader(i).ToString
                    Next
                    dgvData.Rows.Add(data)
                    cnt = cnt + 1
                End If
            End While

            If cnt = 0 Then
                MessageBox.Show("入力データがありません。処理を中止します。", "★かんたん重複ソート★")
            End If
            myConn1.Close()
        Catch ex As Exception
            dgvData.ColumnCount = 0
            MakeLogList("ExcelView", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reads the delimited input line by line and passes each data line, numbered from 1, to
    ''' DataImport. It returns False when an insert is refused at the error dialog, when fStop is
    ''' set, or when an exception occurs. It returns True at end of file or at the SLIMIT cap.
    ''' </summary>
    Private Function DataReader() As Boolean
        'データの読み込み
        Try

            ReadCnt = 0
            Dim fFirst As Boolean = fFirstRec
            Dim rdr As New System.IO.StreamReader(InFileName, System.Text.Encoding.Default)

            While rdr.Peek <> -1
                Dim data As String
                If fFirst = True Then
                    rdr.ReadLine()
                    fFirst = False
                Else
                    ReadCnt = ReadCnt + 1
                    ' The status text is updated only every 100 rows, so the form is not repainted
                    ' for every line.
                    If ReadCnt Mod 100 = 0 Then
                        tslStatus.Text = "データ読み込み中 : " & ReadCnt & " 件"
                    End If
                    data = rdr.ReadLine
                    If DataImport(ReadCnt, data) = False Then
                        rdr.Close()
                        Return False
                    End If

                End If
                ' DoEvents lets queued window messages run during the loop, so fStop can change
                ' between rows. It is checked right after.
                Application.DoEvents()
                If fStop = True Then
                    rdr.Close()
                    Return False
                End If

                If ReadCnt >= SLIMIT Then
                    Exit While
                End If
            End While
            rdr.Close()
            Return True
        Catch ex As Exception
            DataReader = False
            MakeLogList("DataReader", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the .xls sheet row by row and joins each row's cells with commas into a line, which it
    ''' passes to DataImport with the same numbering, stop and cap rules as DataReader. It returns
    ''' True only after a full or capped read. On an exception it logs and returns the default
    ''' False.
    ''' </summary>
    Private Function ExcelRead() As Boolean
        'データの読み込み
        Try

            ReadCnt = 0
            Dim fFirst As Boolean = fFirstRec
            Dim myConn1 As New System.Data.OleDb.OleDbConnection()
            myConn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & InFileName & "; Extended Properties=""Excel 8.0;HDR=NO;"""

            '接続
            myConn1.Open()

            'サンプルテーブルのレコードを抽出するためのSQL文
            Dim mySelectQuery As String
            mySelectQuery = "SELECT * FROM [" & InSheetName & "$]"

            Dim myCommand As New System.Data.OleDb.OleDbCommand(mySelectQuery, myConn1)
            Dim myReader As System.Data.OleDb.OleDbDataReader = _
                myCommand.ExecuteReader()
            While myReader.Read
                If fFirst = True Then
                    fFirst = Not fFirst
                Else
                    ReadCnt = ReadCnt + 1
                    If ReadCnt Mod 100 = 0 Then
                        tslStatus.Text = "データ読み込み中 : " & ReadCnt & " 件"
                        Me.Refresh()
                    End If


                    ' Cells are joined with ",", and DataImport splits the line again before
                    ' inserting. A cell that contains a comma therefore spreads over two columns.
                    Dim data As String = myReader(0).ToString
                    For i As Integer = 1 To FieldCnt
                        data = data & "," & myReader(i)
                    Next
                    If DataImport(ReadCnt, data) = False Then
                        myConn1.Close()
                        Return False
                    End If

                End If
                Application.DoEvents()
                If fStop = True Then
                    myConn1.Close()
                    Return False
                End If

                If ReadCnt >= SLIMIT Then
                    Exit While
                End If
            End While
            myConn1.Close()
            ExcelRead = True
            myConn1.Close()
        Catch ex As Exception
            MakeLogList("ExcelRead", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Runs one duplicate-removal or sort pass: it recreates T_Data, loads the input into it, and
    ''' exports the query result to OutFileName. The input, run and check buttons stay disabled
    ''' throughout, so the shared state cannot change mid-run. They are re-enabled at the end
    ''' whatever the outcome.
    ''' </summary>
    Private Sub btnGo_Click()
        '実行!!
        MakeLogList("Go")
        fAbort = New frmAbort
        fAbort.Show(Me)

        tsbInFile.Enabled = False
        tsbDup.Enabled = False
        tsbSort.Enabled = False
        tsbCheck.Enabled = False
        ' The counters and flags are reset for every run. DataImport increments ErrorCnt, the
        ' readers increment ReadCnt, and DataExport sets WriteCnt, so the summary covers this run
        ' only.
        fErrorSkip = False
        fStop = False
        ReadCnt = 0
        ErrorCnt = 0
        WriteCnt = 0

        '作業用ファイルを作成
        tslStatus.Text = "テーブル作成中"
        Me.Refresh()

        ' T_Data is rebuilt from the current FieldCnt and FieldType before any row is inserted.
        ' Without this step, the inserts would target the previous file's layout.
        If TableCreate() = False Then
            MessageBox.Show("作業用ファイルが作成できませんでした。", "★かんたん重複ソート★")
        Else

            'データの読み込み
            tslStatus.Text = "データ読み込み中"
            Me.Refresh()
            Dim wRtn As Boolean
            If LCase(Path.GetExtension(InFileName)) = ".xls" Then
                wRtn = ExcelRead()
            Else
                wRtn = DataReader()
            End If

            If wRtn = False Then
                '値がエラーで返された場合、処理は中断された
                ApplKind = ""
                tslStatus.Text = ""
                MessageBox.Show("処理は中断されました。", "★かんたん重複ソート★")
                MakeLogList("btnGo_Click", "** 処理は中断されました")
            Else

                '出力!!
                tslStatus.Text = "データ出力中"
                Me.Refresh()
                If DataExport(MakeSQL()) = True Then
                    'タイトル行迄書き込まれた場合、正常に終了した。
                    tslStatus.Text = "終了処理中"
                    Me.Refresh()
                    Dim wMsg As String = String.Format("入力データ{0,7:###,##0}件, エラーデータ = {1,7:###,##0}件, 出力データ =  {2,7:###,##0}件", ReadCnt, ErrorCnt, WriteCnt)
                    MessageBox.Show("作成しました。データ件数を確認してください。" & vbCr & vbCr & wMsg, "★かんたん重複ソート★")
                    MakeLogList("btnGo_Click", "* " & ApplKind & " Nomal End !!*  ReadRec=" & ReadCnt & ", ErrorRec=" & ErrorCnt & ", WriteRec=" & WriteCnt)
                Else
                    'タイトル行迄書き込まれなかった場合、終了した処理に余計な部分がある
                    MessageBox.Show("処理は中断されました。", "★かんたん重複ソート★")
                    MakeLogList("btnGo_Click", "**** 処理は中断されました")
                End If
                ' The output can be opened once the export has been attempted, even when it was
                ' stopped part way.
                tsbCheck.Enabled = True
            End If
        End If
        ApplKind = ""
        tslStatus.Text = ""
        tsbInFile.Enabled = True
        tsbDup.Enabled = True
        tsbSort.Enabled = True
        fAbort.Close()
    End Sub

#Region "MDB操作"

    ''' <summary>
    ''' Ensures the working database exists in the temp folder, copying InitMDB.mdb from ApplPath on
    ''' first use, and then opens MDBConn on it. It returns False, after logging, when either the
    ''' copy or the open fails.
    ''' </summary>
    Private Function OpenMDB() As Boolean
        Try
            If System.IO.File.Exists(MDBPath & "\dupcheck.mdb") = False Then
                '仕掛作業用ないときはコピり
                Try
                    System.IO.File.Copy(ApplPath & "\InitMDB.mdb", MDBPath & "\dupcheck.mdb")
                Catch ex As Exception
                    MakeLogList("OpenMDB Copy Error", ex.Message)
                    MsgBox("エラー：作業用データベース(InitMDB)をコピーできません")
                    Return False
                End Try
            End If

            MDBConn = New System.Data.OleDb.OleDbConnection()
            MDBConn.ConnectionString = _
                "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Data Source=" & MDBPath & "\dupcheck.mdb;"
            MDBConn.Open()

            Return True
        Catch ex As Exception
            MakeLogList("OpenMDB", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads one group of T_Setting rows, selected by 区分, into module state: FILE for the input and
    ''' split flags, DELETE for per-field type and grouping codes, SORT for the sort keys. If the
    ''' FILE group is empty, the defaults are a header line with tab splitting. An unknown kind
    ''' leaves dr as Nothing, so Close throws and the method returns False.
    ''' </summary>
    Private Function ReadSetting(ByVal wKind As String) As Boolean

        Try
            Dim sql As String
            Dim cmd As System.Data.OleDb.OleDbCommand
            Dim dr As System.Data.OleDb.OleDbDataReader
            Select Case wKind
                Case "FILE"
                    sql = "SELECT * FROM T_Setting WHERE (区分 = 'File') ORDER BY 連番;"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    dr = cmd.ExecuteReader
                    If dr.HasRows = True Then
                        While dr.Read = True
                            'dr(0)=区分, dr(1)=連番, dr(2)=型, dr(3)=処理1(未使用)
                            '        dr(4)=処理2, dr(5)=処理3
                            Select Case dr(1)
                                Case 1
                                    fFirstRec = dr(4)
                                Case 2
                                    fSplitTab = dr(4)
                                Case 3
                                    fSplitCom = dr(4)
                                Case 4
                                    InFileName = dr(5)
                                Case 5
                                    fSplitAuto = dr(4)
                                Case 6
                                    InSheetName = dr(5)
                            End Select
                        End While
                    Else
                        fFirstRec = True
                        fSplitTab = True
                        fSplitCom = False
                    End If

                Case "DELETE"
                    sql = "SELECT * FROM T_Setting WHERE (区分 = 'Dup') ORDER BY 連番;"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    dr = cmd.ExecuteReader
                    If dr.HasRows = True Then
                        '読み込む数は未知なので
                        Dim i As Integer = 0
                        ' The arrays grow by one entry per row. Because the query is ordered by
                        ' 連番, index i lines up with field i as WriteSetting stored it.
                        While dr.Read = True
                            'dr(0)=区分, dr(1)=連番, dr(2)=型, dr(3)=処理1
                            '        dr(4)=処理2, dr(5)=処理3 
                            ReDim Preserve FieldType(i)
                            ReDim Preserve FieldWhere(i)
                            FieldType(i) = dr(2)
                            FieldWhere(i) = dr(3)
                            i = i + 1
                        End While
                    End If

                Case "SORT"
                    ' There is no ORDER BY here, so the sort keys come back in whatever order the
                    ' engine returns the rows. SortField takes the field index from 連番, where
                    ' WriteSetting stored it.
                    sql = "SELECT * FROM T_Setting WHERE (区分 = 'Sort');"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    dr = cmd.ExecuteReader
                    If dr.HasRows = True Then
                        '読み込む数は未知なので
                        Dim i As Integer = 0
                        While dr.Read = True
                            'dr(0)=区分, dr(1)=連番, dr(2)=型, dr(3)=処理1
                            '        dr(4)=処理2, dr(5)=処理3
                            ReDim Preserve SortField(i)
                            ReDim Preserve SortType(i)
                            ReDim Preserve SortWhere(i)
                            SortField(i) = dr(1)
                            SortType(i) = dr(2)
                            SortWhere(i) = dr(3)
                            i = i + 1
                        End While
                    End If

            End Select
            dr.Close()

            Return True
        Catch ex As Exception
            MakeLogList("ReadSetting", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces one group of T_Setting rows with the current module state. It deletes the group
    ''' first, then inserts one row per setting, so the group never holds duplicate 連番 values for
    ''' the same save. It returns False, after logging, on any database error.
    ''' </summary>
    Private Function WriteSetting(ByVal wKind As String) As Boolean
        Try

            Dim cmd As System.Data.OleDb.OleDbCommand
            Dim sql As String
            Dim i As Integer
            Dim k As Integer
            Select Case wKind
                Case "FILE"
                    '既存のものを削除してから
                    cmd = New System.Data.OleDb.OleDbCommand("DELETE * FROM T_Setting WHERE (区分 = 'File')", MDBConn)
                    cmd.ExecuteNonQuery()

                    ' The Boolean flags are concatenated into the SQL as their text form, True or
                    ' False.
                    sql = "INSERT INTO T_Setting (区分, 連番, 処理2) VALUES('File', 1, " & fFirstRec & ");"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    cmd.ExecuteNonQuery()

                    sql = "INSERT INTO T_Setting (区分, 連番, 処理2) VALUES('File', 2, " & fSplitTab & ");"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    cmd.ExecuteNonQuery()

                    sql = "INSERT INTO T_Setting (区分, 連番, 処理2) VALUES('File', 3, " & fSplitCom & ");"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    cmd.ExecuteNonQuery()

                    sql = "INSERT INTO T_Setting (区分, 連番, 処理3) VALUES('File', 4, ?);"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    ' OLE DB binds "?" placeholders by position, not by name. A Nothing string is
                    ' stored as an empty string.
                    cmd.Parameters.AddWithValue("@InFileName", If(InFileName, ""))
                    cmd.ExecuteNonQuery()

                    sql = "INSERT INTO T_Setting (区分, 連番, 処理2) VALUES('File', 5, " & fSplitAuto & ");"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    cmd.ExecuteNonQuery()

                    sql = "INSERT INTO T_Setting (区分, 連番, 処理3) VALUES('File', 6, ?);"
                    cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                    cmd.Parameters.AddWithValue("@InSheetName", If(InSheetName, ""))
                    cmd.ExecuteNonQuery()

                Case "DELETE"
                    '既存のものを削除してから
                    cmd = New System.Data.OleDb.OleDbCommand("DELETE * FROM T_Setting WHERE (区分 = 'Dup')", MDBConn)
                    cmd.ExecuteNonQuery()
                    ' One row per field, with 連番 from 1 to FieldCnt + 1. The row stores that
                    ' field's type code in 型 and its grouping code in 処理1.
                    For i = 0 To FieldCnt
                        sql = "INSERT INTO T_Setting (区分, 連番, 型, 処理1) VALUES('" & "Dup" & "'," & i + 1 & ", " & FieldType(i) & ", " & FieldWhere(i) & ");"
                        cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                        cmd.ExecuteNonQuery()
                    Next


                Case "SORT"
                    '既存のものを削除してから
                    cmd = New System.Data.OleDb.OleDbCommand("DELETE * FROM T_Setting WHERE (区分 = 'Sort')", MDBConn)
                    cmd.ExecuteNonQuery()
                    k = SortField.Length - 1
                    For i = 0 To k
                        ' The field index itself is stored as 連番, together with that field's type
                        ' from FieldType and the sort direction in 処理1.
                        sql = "INSERT INTO T_Setting (区分, 連番, 型, 処理1) VALUES('" & "Sort" & "'," & SortField(i) & ", " & FieldType(SortField(i)) & ", " & SortWhere(i) & ");"
                        cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
                        cmd.ExecuteNonQuery()
                    Next

            End Select
            Return True
        Catch ex As Exception
            MakeLogList("WriteSetting", ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Drops any existing T_Data and creates it again: an FKey Integer column for the line number,
    ''' then one column F001… per field, typed from FieldType. For example, FieldCnt = 2 with types
    ''' {1, 2, 1} gives "CREATE TABLE T_Data (FKey Integer, F001 TEXT(255), F002 Integer, F003
    ''' TEXT(255));".
    ''' </summary>
    Private Function TableCreate() As Boolean
        Try
            Dim schemaTable As DataTable
            Dim cmd As System.Data.OleDb.OleDbCommand
            Dim row As DataRow

            'テーブルの一覧を取得する
            schemaTable = _
                MDBConn.GetOleDbSchemaTable( _
                System.Data.OleDb.OleDbSchemaGuid.Tables, _
                New Object() {Nothing, Nothing, Nothing, "TABLE"})

            For Each row In schemaTable.Rows
                ' Column 2 of the schema rows is the table name. The list is filtered to user
                ' tables by the restriction array above.
                If row(2) = "T_Data" Then
                    '既存のワークテーブルをドロップ
                    cmd = New System.Data.OleDb.OleDbCommand("DROP TABLE T_Data", MDBConn)
                    cmd.ExecuteNonQuery()
                End If
            Next

            Dim sql As String
            sql = "CREATE TABLE T_Data (FKey Integer"
            Dim i As Integer
            Dim wType As String
            For i = 0 To FieldCnt
                wType = ""
                Select Case FieldType(i)
                    Case 1
                        wType = "TEXT(255)"
                    Case 2
                        wType = "Integer"
                    Case 3
                        wType = "Date"
                    Case 4
                        wType = "TEXT"
                End Select
                sql = sql & String.Format(", F{0,3:000} {1}", i + 1, wType)
            Next
            sql = sql & ");"
            MakeLogList("TableCreate", "SQL= " & sql)

            cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            Return True
        Catch ex As Exception
            MakeLogList("TableCreate", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one input line into T_Data as its line number followed by the split fields. An
    ''' insert error is counted in ErrorCnt. When fErrorSkip is set it is passed over silently;
    ''' otherwise frmError shows the data and the SQL. Cancel there returns False, which stops the
    ''' run, and any other answer continues.
    ''' </summary>
    Private Function DataImport(ByVal wLineCnt As Integer, ByVal wInData As String) As Boolean
        Dim sql As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim i As Integer
        Dim dCnt As Integer
        Dim Data() As String
        If fSplitTab = True Then
            ' Single quotes are doubled so each field can sit inside a single-quoted SQL literal,
            ' which lets a value such as O'Neil insert as is.
            Data = Split(Replace(wInData, "'", "''"), vbTab)
        Else
            Data = Split(Replace(wInData, "'", "''"), ",")
        End If
        dCnt = FieldCnt
        If Data.GetUpperBound(0) < FieldCnt Then
            dCnt = Data.GetUpperBound(0)
        End If

        sql = "INSERT INTO T_Data VALUES(" & wLineCnt
        For i = 0 To dCnt
            sql = sql & ", '" & Data(i) & "'"
        Next
        sql = sql & ");"

        cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ErrorCnt = ErrorCnt + 1
            If fErrorSkip = True Then
                Return True
            Else
                MakeLogList("DataImport", ex.Message & vbCr & "SQL= " & sql)
                fAbort.Hide()
                Dim fErr As New DupCheck.frmError
                fErr.txtData.Text = wInData
                fErr.txtSQL.Text = sql
                ' The displayed line number counts the header line, so it matches the line in the
                ' file rather than the data row number.
                If fFirstRec = True Then
                    wLineCnt = wLineCnt + 1
                End If
                fErr.lblErrorMsg.Text = "エラーメッセージ : " & ex.Message & vbCr & "Line = " & wLineCnt
                If fErr.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    cmd.Dispose()
                    Return False
                Else
                    fAbort.Show()
                    Return True
                End If
            End If
        End Try


    End Function

    ''' <summary>
    ''' Same insert and error handling as DataImport, except the line is always split on commas,
    ''' whatever fSplitTab says.
    ''' </summary>
    Private Function DataImportEx(ByVal wLineCnt As Integer, ByVal wInData As String) As Boolean

        Dim sql As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim i As Integer
        Dim dCnt As Integer
        Dim Data() As String = Split(Replace(wInData, "'", "''"), ",")
        dCnt = FieldCnt
        If Data.GetUpperBound(0) < FieldCnt Then
            dCnt = Data.GetUpperBound(0)
        End If

        sql = "INSERT INTO T_Data VALUES(" & wLineCnt
        For i = 0 To dCnt
            sql = sql & ", '" & Data(i) & "'"
        Next
        sql = sql & ");"

        cmd = New System.Data.OleDb.OleDbCommand(sql, MDBConn)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ErrorCnt = ErrorCnt + 1
            If fErrorSkip = True Then
                Return True
            Else
                MakeLogList("DataImportEx", ex.Message & vbCr & "SQL= " & sql)
                fAbort.Hide()
                Dim fErr As New DupCheck.frmError
                fErr.txtData.Text = wInData
                fErr.txtSQL.Text = sql
                If fFirstRec = True Then
                    wLineCnt = wLineCnt + 1
                End If
                fErr.lblErrorMsg.Text = "エラーメッセージ : " & ex.Message & vbCr & "Line = " & wLineCnt
                If fErr.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    cmd.Dispose()
                    Return False
                Else
                    fAbort.Show()
                    Return True
                End If
            End If
        End Try


    End Function

    ''' <summary>
    ''' Builds the query DataExport runs on T_Data. In DELETE mode, fields with code 1 become GROUP
    ''' BY keys and the other codes pick an aggregate for their column. In SORT mode, ORDER BY
    ''' follows SortField and SortWhere. In both modes the result's column 0 is not a data field,
    ''' and DataExport skips it.
    ''' </summary>
    Private Function MakeSQL() As String
        Dim retstr As String = ""
        Dim strWhere As String
        Dim i As Integer
        Dim wNum As Integer
        If ApplKind = "DELETE" Then
            'Group By
            'SELECT Min(FKEY), F001, F002, Count(F003) AS Cnt
            'FROM T_Data 
            'GROUP BY F001, F002 
            'ORDER BY Min(FKEY);
            retstr = "SELECT Min(FKEY), "
            strWhere = "GROUP BY "
            ' For example, FieldWhere = {1, 8, 4} yields "SELECT Min(FKEY), F001 , Count(F002) ,
            ' First(F003) From T_Data GROUP BY F001 ORDER BY Min(FKEY);". Ordering by the smallest
            ' line number keeps each group in the order of its first occurrence.
            For i = 0 To FieldCnt
                Select Case FieldWhere(i)
                    Case 1
                        retstr = retstr & String.Format("F{0,3:000}", i + 1) & " , "
                        strWhere = strWhere & String.Format("F{0,3:000}", i + 1) & " , "
                    Case 2
                        retstr = retstr & String.Format("Max(F{0,3:000})", i + 1) & " , "
                    Case 3
                        retstr = retstr & String.Format("Min(F{0,3:000})", i + 1) & " , "
                    Case 4
                        retstr = retstr & String.Format("First(F{0,3:000})", i + 1) & " , "
                    Case 5
                        retstr = retstr & String.Format("Last(F{0,3:000})", i + 1) & " , "
                    Case 6
                        retstr = retstr & String.Format("Sum(F{0,3:000})", i + 1) & " , "
                    Case 7
                        retstr = retstr & String.Format("Avg(F{0,3:000})", i + 1) & " , "
                    Case 8
                        retstr = retstr & String.Format("Count(F{0,3:000})", i + 1) & " , "
                End Select
            Next
            ' Left(…, Length − 2) removes the final ", " from both lists. The single space left
            ' behind separates them from the "From" and "ORDER BY" that follow.
            retstr = Strings.Left(retstr, retstr.Length - 2) & "From T_Data " & Strings.Left(strWhere, strWhere.Length - 2) & "ORDER BY Min(FKEY);"
        Else
            retstr = "SELECT * FROM T_Data ORDER BY "
            wNum = SortField.Length - 1
            ' Only directions 1 (ASC) and 2 (DESC) add a key. For example, SortField {2, 0} with
            ' SortWhere {2, 1} gives "SELECT * FROM T_Data ORDER BY F003 DESC , F001 ASC ;".
            For i = 0 To wNum
                Select Case SortWhere(i)
                    Case 1
                        retstr = retstr & String.Format("F{0,3:000} ASC", SortField(i) + 1) & " , "
                    Case 2
                        retstr = retstr & String.Format("F{0,3:000} DESC", SortField(i) + 1) & " , "
                End Select
            Next
            retstr = Strings.Left(retstr, retstr.Length - 2) & ";"
        End If

        MakeLogList("MakeSQL", "SQL= " & retstr)

        Return retstr

    End Function

    ''' <summary>
    ''' Runs the query and writes each result row as a comma-joined line to OutFileName, with an
    ''' optional header line from FieldName. It then closes MDBConn, compacts the working database
    ''' through JRO, and reopens it. The output file is created only when the query returns rows.
    ''' With no rows it returns True and WriteCnt stays 0.
    ''' </summary>
    Private Function DataExport(ByVal wSQL As String) As Boolean
        'ここにはエラーチェックは不要（実績のあるSQLのため）
        Try

            Dim cmd As New System.Data.OleDb.OleDbCommand(wSQL, MDBConn)
            Dim rdr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader

            WriteCnt = 0
            If rdr.HasRows = True Then
                Dim wtr As New System.IO.StreamWriter(OutFileName, False, System.Text.Encoding.Default)
                If outHeader = True Then
                    'ヘッド書き込み
                    Dim wline As String = FieldName(0)
                    Dim i As Integer
                    For i = 1 To FieldCnt
                        wline = wline & "," & FieldName(i)
                    Next
                    wtr.WriteLine(wline)
                End If
                Do While rdr.Read
                    ' Column 0 is FKey or Min(FKEY), so the fields are read from columns 1 to
                    ' FieldCnt + 1.
                    Dim wData As String = rdr(1)
                    For i As Integer = 2 To FieldCnt + 1
                        wData = wData & "," & rdr(i)
                    Next
                    wtr.WriteLine(wData)
                    WriteCnt = WriteCnt + 1
                    If WriteCnt Mod 100 = 0 Then
                        tslStatus.Text = "データ出力中 " & WriteCnt & " 件"
                    End If
                    Application.DoEvents()
                    If fStop = True Then
                        DataExport = False
                        Exit Do
                    End If
                Loop
                wtr.Close()
            End If

            ' A stop while writing leaves a cut-short file, which is reported as a stopped run.
            DataExport = Not fStop
            cmd.Dispose()
            ' Jet can compact only a database with no open connection. So MDBConn is closed first,
            ' the compacted copy is written to newdupcheck.mdb, and that copy replaces the
            ' original before OpenMDB reopens it.
            MDBConn.Close()

            Dim jetEngine = New JRO.JetEngine
            jetEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDBPath & "\dupcheck.mdb;", _
             "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDBPath & "\newdupcheck.mdb;;Jet OLEDB:Engine Type=5")

            Microsoft.VisualBasic.FileSystem.Kill(MDBPath & "\dupcheck.mdb")
            Rename(MDBPath & "\newdupcheck.mdb", MDBPath & "\dupcheck.mdb")

            Call OpenMDB()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "★かんたん重複ソート★", MessageBoxButtons.OK)
            MakeLogList("DataExport", ex.Message)
            Return False
        End Try

    End Function

    Private Function DataExportEx(ByVal wSQL As String) As Boolean
    End Function

#End Region

    Private Sub SplitContainer2_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel1.Paint

    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Fires every 500 ms. While the embedded browser shows a CM page, show_cm runs on every 200th
    ''' tick, about every 100 seconds, starting with the first. When the browser has gone elsewhere,
    ''' each new http or https address is handed to the system opener once, and a CM page is loaded
    ''' back. Any exception, such as reading Url before a page has loaded, is swallowed.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If InStr(web.Url.ToString(), "http://www.vendor.example/AppAbout/DupCheck/") Then
                If timecnt Mod 200 = 0 Then
                    show_cm()
                End If
                timecnt = timecnt + 1
            Else
                If prev_open_url <> web.Url.ToString() Then
                    prev_open_url = web.Url.ToString()
                    If web.Url.Scheme = Uri.UriSchemeHttp OrElse web.Url.Scheme = Uri.UriSchemeHttps Then
                        Start(web.Url.AbsoluteUri)
                    End If
                    show_cm()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Sub show_cm()
        ' The two CM pages alternate: an even counter loads cm.php and an odd one loads cm1.php.
        Select Case cm_cnt Mod 2
            Case 0
                web.Navigate("http://www.vendor.example/AppAbout/DupCheck/cm.php")
            Case 1
                web.Navigate("http://www.vendor.example/AppAbout/DupCheck/cm1.php")
        End Select
        cm_cnt = cm_cnt + 1
    End Sub

    Private Sub pbInputSansyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbInputSansyou.Click
        InFile_Click()
    End Sub

    Private Sub pbOutSansyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbOutSansyou.Click
        Dim fOutfile As New SaveFileDialog
        With fOutfile
            .Title = "出力ファイルの選択"
            .Filter = "すべてのファイル(*.*)|*.*"
            ' The dialog starts from the current output name. DefaultExt comes from the input's
            ' extension and applies only when the typed name has none.
            .DefaultExt = Path.GetExtension(InFileName)
            .FileName = Path.GetFileName(OutFileName)
        End With
        If fOutfile.ShowDialog() = DialogResult.OK Then
            lblOutFile.Text = fOutfile.FileName
            OutFileName = fOutfile.FileName
        End If
    End Sub

    Private Function ReadFirstRec() As Boolean
        Dim wRtn As Integer
        Dim rdr As System.IO.StreamReader
        Dim hdData As String()
        Dim wLine As String
        Dim oldCnt As Integer
        Dim dtData As String()
        Dim wMsg As String
        Dim i As Integer
        Try
            ReadFirstRec = False
            rdr = New System.IO.StreamReader(InFileName, System.Text.Encoding.Default)
            fSplitTab = False
            fSplitCom = False
            wLine = rdr.ReadLine
            wRtn = SplitChecker(wLine)
            If wRtn = -1 Then
                rdr.Close()
                Exit Function
            End If
            If wRtn = 1 Then
                fSplitTab = True
            Else
                fSplitCom = True
            End If
            If fSplitTab = True Then
                hdData = Split(wLine, vbTab)
            Else
                hdData = Split(wLine, ",")
            End If
            If rdr.Peek <> -1 Then
                If fSplitTab = True Then
                    dtData = Split(rdr.ReadLine, vbTab)
                Else
                    dtData = Split(rdr.ReadLine, ",")
                End If
                If hdData.GetUpperBound(0) > MaxField Then
                    wMsg = "項目数が " & 254 & " 個以上あります。 処理を続けますか？"
                    If MessageBox.Show(wMsg, "★かんたん重複ソート★", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Cancel Then
                        rdr.Close()
                        Exit Function
                    End If
                End If
                ' oldCnt keeps the settings for fields already known. Only fields beyond the
                ' previous count get the defaults: type 1, giving TEXT(255), and grouping code 4,
                ' giving First.
                If IsNothing(FieldType) Then
                    oldCnt = 0
                Else
                    oldCnt = FieldType.Length
                End If
                ' For example, header "a,b,c" (upper bound 2) with data "1,2,3,4" (upper bound 3)
                ' gives FieldCnt 3. FieldName(3) then keeps whatever ReDim Preserve left there.
                If dtData.GetUpperBound(0) > hdData.GetUpperBound(0) Then
                    FieldCnt = dtData.GetUpperBound(0)
                Else
                    FieldCnt = hdData.GetUpperBound(0)
                End If
                ' FieldCnt is a zero-based upper bound. Capping it at MaxField (252) keeps T_Data at
                ' no more than 253 data fields plus FKey, which fits within Jet's 255-field table limit.
                If FieldCnt > MaxField Then
                    FieldCnt = MaxField
                End If
                ReDim Preserve FieldName(FieldCnt)
                ReDim Preserve FieldType(FieldCnt)
                ReDim Preserve FieldWhere(FieldCnt)
                For i = 0 To FieldCnt
                    If i <= hdData.GetUpperBound(0) Then
                        FieldName(i) = hdData(i)
                    End If
                    If i >= oldCnt Then
                        FieldType(i) = 1
                        FieldWhere(i) = 4
                    End If
                Next
                ReadFirstRec = True
            End If
            rdr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "★かんたん重複ソート★", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            MakeLogList("ReadFirstRec", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Counts tabs and commas by how much the line shrinks when each is removed. It returns 1 when
    ''' tabs are more frequent and 2 when commas are. For example, "a\tb\tc,d" has 2 tabs and 1
    ''' comma, giving 1. A tie, including no delimiter at all, shows a message and returns -1.
    ''' </summary>
    Private Function SplitChecker(ByVal wData As String) As Integer
        Dim wRtn As Integer
        Dim comCnt As Integer
        Dim tabCnt As Integer = wData.Length - wData.Replace(vbTab, "").Length
        comCnt = wData.Length - wData.Replace(",", "").Length
        wRtn = -1
        If tabCnt = 0 And comCnt = 0 Then
            MessageBox.Show("自動判別できません", "★かんたん重複ソート★")
            wRtn = -1
        ElseIf tabCnt = comCnt Then
            MessageBox.Show("自動判別できません", "★かんたん重複ソート★")
            wRtn = -1
        ElseIf tabCnt > comCnt Then
            wRtn = 1
        Else
            wRtn = 2
        End If
        Return wRtn
    End Function

    ''' <summary>
    ''' Writes one line to the log file under ApplPath. "First" recreates the file, so each session
    ''' starts a fresh log. Every other kind appends: "Go" records the run parameters with the field
    ''' count as FieldCnt + 1, and any other kind writes its name and message. If the file cannot be
    ''' opened, the application is told to exit and the method returns False.
    ''' </summary>
    Public Function MakeLogList(ByVal wKind As String, Optional ByVal wMsg As String = "") As Boolean
        Dim sw As System.IO.StreamWriter
        Dim wRtn As Boolean
        Dim wLine As String = ""
        wRtn = False
        Try
            Dim wSplit As String
            Select Case wKind
                Case "First"
                    sw = New System.IO.StreamWriter(New System.IO.FileStream(ApplPath & "\DupCheck-動作ログ.txt", System.IO.FileMode.Create))
                    wLine = "*** DupCheck Start ***  " & DateTime.Now
                    sw.WriteLine(wLine)
                Case "Go"
                    sw = New System.IO.StreamWriter(New System.IO.FileStream(ApplPath & "\DupCheck-動作ログ.txt", System.IO.FileMode.Append))
                    If fSplitTab = True Then
                        wSplit = "Tab"
                    Else
                        wSplit = "Comma"
                    End If
                    wLine = String.Format("{0:HH:mm} {1,-15} : InFile={2}, OutFile={3}, AutoSplit={4}, Split={5}, FieldCnt={6}, FirstRec={7}", _
                        DateTime.Now, "* Kind=" & ApplKind, InFileName, OutFileName, fSplitAuto, wSplit, FieldCnt + 1, fFirstRec)
                    sw.WriteLine(wLine)
                Case "End"
                    sw = New System.IO.StreamWriter(New System.IO.FileStream(ApplPath & "\DupCheck-動作ログ.txt", System.IO.FileMode.Append))
                    wLine = "*** DupCheck End ***  " & DateTime.Now
                    sw.WriteLine(wLine)
                Case Else
                    sw = New System.IO.StreamWriter(New System.IO.FileStream(ApplPath & "\DupCheck-動作ログ.txt", System.IO.FileMode.Append))
                    wLine = String.Format("{0:HH:mm} {1,-15} : {2}", DateTime.Now, wKind, wMsg)
                    sw.WriteLine(wLine)
            End Select
            sw.Close()
            wRtn = True
        Catch ex As Exception
            MsgBox("エラー ログファイルが開けません")
            Application.Exit()
        End Try
        Return wRtn
    End Function

    ''' <summary>
    ''' Sends the URL-encoded UserName and PassWd to a web service and returns True only when the
    ''' response contains "result=SAMPLE". A network failure makes GetWebPage return "ERR", which
    ''' gives False. The Load handler's If body is empty, so the result does not change startup.
    ''' </summary>
    Public Function CheckAuth()
        Dim wPage, wRtn, wKey
        Dim wId As Object = System.Web.HttpUtility.UrlEncode(UserName)
        wKey = System.Web.HttpUtility.UrlEncode(PassWd)
        wPage = GetWebPage("http://www.vendor.example/AppAbout/DupCheck/DupCheckAuth.php?id=" & wId & "&key=" & wKey)
        If InStr(wPage, "result=SAMPLE") <> 0 Then
            wRtn = True
        Else
            wRtn = False
        End If
        Return wRtn
    End Function

    ''' <summary>
    ''' Fetches the whole response body as text with HttpWebRequest. Any exception while requesting
    ''' or reading yields the string "ERR" instead.
    ''' </summary>
    Public Function GetWebPage(ByVal url) As String
        Try
            Dim sr As System.IO.StreamReader
            Dim st As System.IO.Stream
            Dim req As System.Net.HttpWebRequest
            Dim res As System.Net.HttpWebResponse
            req = System.Net.WebRequest.Create(url)
            res = req.GetResponse()
            st = res.GetResponseStream()
            sr = New System.IO.StreamReader(st)
            GetWebPage = sr.ReadToEnd()
            sr.Close()
            st.Close()
        Catch ex As Exception
            GetWebPage = "ERR"
        End Try
    End Function
End Class
