' Lets the user pick a CSV, tab-separated text or Excel .xls input file, and reads just enough of
' it to set up the field list for later processing. Load and the browse button fill the sheet list
' for .xls files through the Jet OLE DB provider and lock automatic delimiter detection on. For
' text files the user picks tab, comma or automatic detection. On OK, ReadFirstRec or ReadXlsRec
' reads the header row and sizes FieldName, FieldType and FieldWhere to FieldCnt. Only after that
' succeeds are the chosen options and file name written back to the settings held outside this
' form, and the dialog closed with OK.
Imports System.Web
Imports System.Text
Imports System.Data.OleDb
Public Class frmInData

    ''' <summary>
    ''' Restores the controls from the stored settings, then decides between sheet mode and text
    ''' mode from the stored file name.
    ''' </summary>
    Private Sub frmInData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "★かんたん重複ソート★ - 入力ファイルの選択"

        chkFirst.Checked = fFirstRec
        optTab.Checked = fSplitTab
        optComma.Checked = fSplitCom
        chkAuto.Checked = fSplitAuto
        txtFileName.Text = InFileName
        txtFileName.SelectionStart = txtFileName.TextLength  ' 表示位置を末尾にする

        ' GetSheetName returns True only for an existing .xls file whose sheets could be listed,
        ' so any other file, or a failed read, falls back to text mode.
        If GetSheetName() = True Then
            'ファイル判定の特別処理
            chkAuto.Checked = True
            chkAuto.Enabled = False
        Else
            cmbSheet.Items.Clear()
            cmbSheet.Enabled = False
            chkAuto.Enabled = True
        End If

    End Sub

    '入力ファイル参照指示
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim cofd As OpenFileDialog
        Dim sExt As String           '指定ファイルの拡張子
        Dim iDefFilter As Integer '初期表示するファイルの種類

        ' The extension is compared case-sensitively here, so a name ending in ".CSV" opens on the
        ' all-files filter, index 3.
        sExt = System.IO.Path.GetExtension(txtFileName.Text)
        ' FilterIndex is 1-based: 1 is the csv/txt entry, 2 is Excel, 3 is all files.
        If sExt = ".csv" Then
            iDefFilter = 1
        ElseIf sExt = ".txt" Then
            iDefFilter = 1
        ElseIf sExt = ".xls" Then
            iDefFilter = 2
        Else
            iDefFilter = 3
        End If

        cofd = New System.Windows.Forms.OpenFileDialog
        With cofd
            If InFileName = "" Then
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            Else
                .InitialDirectory = System.IO.Path.GetDirectoryName(txtFileName.Text)
            End If
            .FileName = txtFileName.Text
            .Title = "入力ファイルの選択"
            .CheckFileExists = True
            .Filter = "csvファイル(*.csv);テキストファイル(*.txt)|*.csv;*.txt|Microsoft Excel ファイル|*.xls|すべてのファイル(*.*)|*.*"
            .FilterIndex = iDefFilter
        End With

        If cofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            txtFileName.Text = cofd.FileName

            ' Same sheet/text switch as in Load, but on the chosen file and with the return value
            ' of GetSheetName ignored.
            If LCase(System.IO.Path.GetExtension(txtFileName.Text)) = ".xls" Then
                GetSheetName()
                chkAuto.Checked = True
                chkAuto.Enabled = False
            Else
                cmbSheet.Items.Clear()
                cmbSheet.Enabled = False
                chkAuto.Enabled = True
            End If

        End If

    End Sub

    '自動判定指示
    Private Sub chkAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAuto.CheckedChanged
        ' With automatic detection, ReadFirstRec ignores the tab and comma options, so they are
        ' greyed out.
        If chkAuto.Checked = True Then
            optTab.Enabled = False
            optComma.Enabled = False
        Else
            optTab.Enabled = True
            optComma.Enabled = True
        End If

    End Sub

    '読込開始指示
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If System.IO.File.Exists(txtFileName.Text) = False Then
            MessageBox.Show("ファイルが見つかりません。確認してください。", _
                                "★かんたん重複ソート★")
            Exit Sub
        End If

        ' Both flags are cleared so that ReadFirstRec sets exactly one of them; for an .xls file
        ' both stay False.
        fSplitTab = False
        fSplitCom = False
        If LCase(System.IO.Path.GetExtension(txtFileName.Text)) = ".xls" Then
            If ReadXlsRec() = False Then
                Exit Sub
            End If
            ' Stored only after a successful read; GetSheetName uses it to preselect the same
            ' sheet the next time the form opens.
            InSheetName = CStr(cmbSheet.SelectedItem)
        Else
            If ReadFirstRec() = False Then
                Exit Sub
            End If
            InSheetName = ""
        End If

        ' Settings are written back only once the file has been read, so a failed read leaves the
        ' previous settings unchanged.
        fFirstRec = chkFirst.Checked
        fSplitAuto = chkAuto.Checked

        InFileName = txtFileName.Text

        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    '読込中止指示
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub

    'ファイル先頭レコード（1行）の読込
    Private Function ReadFirstRec() As Boolean
        ' Stays False on every early exit, such as an undetectable delimiter, a cancelled prompt,
        ' no data row or an exception.
        Dim rtn As Boolean

        Try
            rtn = False

            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(txtFileName.Text, System.Text.Encoding.Default)
            ' For an empty file sBuff is Nothing; with automatic detection SplitChecker then
            ' throws, and the Catch below shows the message.
            Dim sBuff As String = sr.ReadLine()
            Dim hdData() As String
            Dim wmsg As String
            Dim spc As Integer

            If chkAuto.Checked = True Then    '自動判定
                spc = SplitChecker(sBuff)
                ' SplitChecker has already shown its own message for -1, so the reader is just
                ' closed here.
                If spc = -1 Then
                    sr.Close()
                    Exit Try
                ElseIf spc = 1 Then
                    fSplitTab = True
                Else
                    fSplitCom = True
                End If
            Else
                If optTab.Checked = True Then
                    fSplitTab = True
                Else
                    fSplitCom = True
                End If
            End If

            Dim i As Integer
            Dim j As Integer
            If fSplitTab = True Then
                hdData = Split(sBuff, vbTab)
            Else
                hdData = Split(sBuff, ",")
            End If
            ' A second line is required: the first line alone counts as no data.
            If sr.Peek() <> -1 Then

                Dim dtData() As String
                Dim rowData As String = sr.ReadLine()

                If fSplitTab = True Then
                    dtData = Split(rowData, vbTab)
                Else
                    dtData = Split(rowData, ",")
                End If

                ' An upper bound above MaxField (252) means at least 254 fields, which matches the
                ' number in the prompt.
                If hdData.GetUpperBound(0) > MaxField Then
                    'データが多いです
                    wmsg = "項目数が " & 254 & " 個以上あります。 処理を続けますか？"
                    i = MessageBox.Show(wmsg, _
                                    "★かんたん重複ソート★", _
                                    MessageBoxButtons.OKCancel, _
                                    MessageBoxIcon.Information)
                    If i = vbCancel Then
                        sr.Close()
                        Exit Try
                    End If

                End If
                ' j is the size of FieldType before this read. ReDim Preserve keeps the earlier
                ' slots, so only the new indices get defaults. Example: 3 old slots and FieldCnt 4
                ' give defaults at indices 3 and 4 only.
                If IsNothing(FieldType) = True Then
                    j = 0
                Else
                    j = FieldType.Length
                End If
                ' FieldCnt is the last index, not a count, and takes the wider of the two rows.
                ' Example: header "a,b,c" (bound 2) and row "1,2,3,4" (bound 3) give FieldCnt 3,
                ' and FieldName(3) keeps whatever the preserved array held.
                If dtData.GetUpperBound(0) > hdData.GetUpperBound(0) Then
                    FieldCnt = dtData.GetUpperBound(0)
                Else
                    FieldCnt = hdData.GetUpperBound(0)
                End If
                If FieldCnt > MaxField Then
                    FieldCnt = MaxField   'レコード最大項目数
                End If
                ReDim Preserve FieldName(FieldCnt)
                ReDim Preserve FieldType(FieldCnt)
                ReDim Preserve FieldWhere(FieldCnt)

                For i = 0 To FieldCnt   '項目数分入力
                    If i <= hdData.GetUpperBound(0) Then
                        FieldName(i) = hdData(i)
                    End If
                    If i >= j Then
                        FieldType(i) = 1     '文字型
                        FieldWhere(i) = 4    '読み文字
                    End If
                Next

                rtn = True   '確実に読込完了時にTrue
            Else
                MessageBox.Show("データがありません。ファイルを確認してください。", "★かんたん重複ソート★")
            End If
            sr.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "★かんたん重複ソート★", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return rtn
    End Function
    '区切り文字判定
    Private Function SplitChecker(ByVal wData As String) As Integer

        Dim rtn As Integer
        Dim s1 As Integer
        Dim s2 As Integer

        ' Counts each delimiter by how much shorter the string gets without it. Example:
        ' "a<tab>b,c,d" has 1 tab and 2 commas, so the result is 2 (comma).
        s1 = wData.Length - (wData.Replace(vbTab, "").Length)   'タブ文字数
        s2 = wData.Length - (wData.Replace(",", "").Length)     'カンマ文字数
        rtn = -1
        If s1 = 0 And s2 = 0 Then
            MessageBox.Show("自動判別できません", "★かんたん重複ソート★")
            rtn = -1
        ElseIf s1 = s2 Then
            MessageBox.Show("自動判別できません", "★かんたん重複ソート★")
            rtn = -1
        ElseIf s1 > s2 Then
            rtn = 1    'タブ
        Else
            rtn = 2    'カンマ
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Any exception, including a failure to open the workbook, is swallowed and gives False with
    ''' no message.
    ''' </summary>
    Private Function GetSheetName() As Boolean
        Dim rtn As Boolean
        Try
            If LCase(System.IO.Path.GetExtension(txtFileName.Text)) = ".xls" Then
                If System.IO.File.Exists(txtFileName.Text) = True Then
                    'Excel シートの取得
                    Dim dr As DataRow
                    Dim dt As DataTable
                    Dim NoSel As Integer
                    Dim conn As System.Data.OleDb.OleDbConnection
                    Dim sSheet As String
                    cmbSheet.Items.Clear()

                    conn = New System.Data.OleDb.OleDbConnection
                    conn.ConnectionString = _
                    "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & _
                     txtFileName.Text & "; Extended Properties=""Excel 8.0;HDR=NO;"""

                    conn.Open()
                    NoSel = 0
                    ' Restricting the schema query to "TABLE" rows lists the workbook's sheets;
                    ' column 2 of each row holds the table name.
                    dt = conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, _
                    New Object() {Nothing, Nothing, Nothing, "TABLE"})
                    For Each dr In dt.Rows
                        sSheet = CStr(dr(2))      'sheetName
                        ' Sheet names come back with "$" in them; every "$" is removed for
                        ' display, and ReadXlsRec appends one again when it builds the query.
                        cmbSheet.Items.Add(sSheet.Replace("$", ""))
                        If InSheetName = sSheet.Replace("$", "") Then
                            NoSel = cmbSheet.Items.Count - 1
                        End If
                    Next

                    ' NoSel stays 0 when no sheet matches InSheetName, so the first sheet is
                    ' selected.
                    cmbSheet.SelectedIndex = NoSel
                    cmbSheet.Enabled = True
                    rtn = True
                    conn.Close()
                Else
                    MessageBox.Show("ファイルが見つかりません。確認してください。", "★かんたん重複ソート★")
                    rtn = False
                End If
            Else
                cmbSheet.Items.Clear()
                cmbSheet.Enabled = False
                rtn = False
            End If
        Catch ex As Exception
            rtn = False
        End Try
        Return rtn

    End Function
    'EXCELレコードの取得（列数判断）
    Private Function ReadXlsRec() As Boolean
        Dim rtn As Boolean
        Try
            Dim conn As New System.Data.OleDb.OleDbConnection
            conn.ConnectionString = _
            "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & _
             txtFileName.Text & "; Extended Properties=""Excel 8.0;HDR=NO;"""
            conn.Open()

            '選択シートの全ての行を取得
            Dim cmd As New OleDb.OleDbCommand("SELECT * FROM [" & Replace(CStr(cmbSheet.SelectedItem), "]", "]]") & "$]", conn)
            Dim rd As System.Data.OleDb.OleDbDataReader
            Dim i As Integer
            Dim j As Integer
            Dim wmsg As String
            rd = cmd.ExecuteReader()

            If rd.FieldCount > MaxField Then
                'データが多いです
                wmsg = "項目数が " & 254 & " 個以上あります。 処理を続けますか？"
                i = MessageBox.Show(wmsg, _
                                "★かんたん重複ソート★", _
                                MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Information)
                If i = vbCancel Then
                    conn.Close()
                    Return False
                End If

            End If

            ' Capping at MaxField keeps at most 253 columns, indices 0 to 252.
            FieldCnt = rd.FieldCount - 1
            If FieldCnt > MaxField Then
                FieldCnt = MaxField   'レコード最大項目数
            End If
            If IsNothing(FieldType) = True Then
                j = 0
            Else
                j = FieldType.Length
            End If
            ReDim Preserve FieldName(FieldCnt)
            ReDim Preserve FieldType(FieldCnt)
            ReDim Preserve FieldWhere(FieldCnt)

            ' Names always come from the first sheet row, whatever chkFirst says. As in
            ' ReadFirstRec, only slots added by this read get the default settings.
            rd.Read()
            For i = 0 To FieldCnt   '項目数分入力
                If i <= rd.FieldCount Then
                    If IsDBNull(rd(i)) Then
                        ' An empty header cell gets a generated name from its 1-based position,
                        ' for example "F001" for column 0.
                        FieldName(i) = String.Format("F{0:000}", i + 1)   ' タイトル無し
                    Else
                        FieldName(i) = CStr(rd(i))
                    End If
                End If
                If i >= j Then
                    FieldType(i) = 1     '文字型
                    FieldWhere(i) = 4    '読み文字
                End If
            Next

            rtn = True
            conn.Close()
        Catch ex As Exception
            ' On failure the message is shown and the dialog stays open.
            MessageBox.Show(ex.Message, "★かんたん重複ソート★", MessageBoxButtons.OK, MessageBoxIcon.Error)
            rtn = False
        End Try
        Return rtn
    End Function

End Class
