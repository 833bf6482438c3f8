' Lets the user choose the output file and, for ".xls" targets, a sheet name, then hands the
' choices back through the shared OutFileName, OutSheetName and outHeader values. Load builds a
' dated default name from the input file, and every change to the name box re-decides whether the
' sheet box is usable. fCheckExists records whether the name came from the save dialog, which
' decides whether OK asks before overwriting. Only OK stores the choices and returns
' DialogResult.OK.
Imports System.IO

Public Class frmOutData
    Dim fCheckExists As Boolean ' Win32の 存在チェック false:する true:しない
    ''' <summary>
    ''' Taken from InSheetName when the form is created; Load swaps in "Sheet1" if that is empty.
    ''' </summary>
    Dim wInSheetName As String = InSheetName

    Private Sub frmOutData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "★かんたん重複ソート★" & " - 出力ファイルの選択"
        chkHeader.Enabled = fFirstRec
        chkHeader.Checked = fFirstRec
        If OutFileName = "" Then
            ' The date goes in front of the extension, so list.csv becomes list_ plus a four-digit
            ' year and two-digit month and day, then .csv. A name with no extension gets the
            ' suffix at its end.
            OutFileName = InFileName.Insert( _
                InFileName.Length - Path.GetExtension(InFileName).Length, _
                    String.Format("_{0,4:0000}{1,2:00}{2,2:00}", Now.Year, Now.Month, Now.Day))
            ' Setting Text raises TextChanged, which resets fCheckExists and sets up the sheet box
            ' before the lines below run.
            txtFileName.Text = OutFileName
        Else
            txtFileName.Text = OutFileName
        End If
        txtFileName.SelectionStart = txtFileName.TextLength
        fCheckExists = False ' 存在チェックを行う
        If InSheetName = "" Then
            wInSheetName = "Sheet1"
        End If
        ' The extension test is case-sensitive, so ".XLS" is treated like any other extension.
        If Path.GetExtension(txtFileName.Text) = ".xls" Then
            txtSheet.Text = wInSheetName
        Else
            txtSheet.Text = ""
            txtSheet.Enabled = False
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        'SaveFileDialogクラスのインスタンスを作成
        Dim sfd As New SaveFileDialog()

        'はじめのファイル名を指定する
        'はじめに「ファイル名」で表示される文字列を指定する
        sfd.FileName = Path.GetFileName(OutFileName)
        'デフォルトの拡張子を指定
        sfd.DefaultExt = Path.GetExtension(InFileName)
        '[ファイル名]で表示されるディレクトリ対象のフィルタを指定する
        sfd.Filter = _
             "すべてのファイル(*.*)|*.*"
        sfd.Title = "出力ファイルの選択"

        'ダイアログを表示する
        If sfd.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイルを表示する
            txtFileName.Text = sfd.FileName
            If Path.GetExtension(txtFileName.Text) = ".xls" Then
                txtSheet.Text = wInSheetName
                txtSheet.Enabled = True
            Else
                txtSheet.Text = ""
                txtSheet.Enabled = False
            End If
            ' SaveFileDialog asks about overwriting by default, so OK skips its own prompt for
            ' names picked here.
            fCheckExists = True ' 存在チェックを行わない
            btnOk.Enabled = True
            btnOk.Focus()
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Closes without storing anything, so the shared output values keep their earlier
        ' contents.
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' シート名の存在チェック
        If Path.GetExtension(txtFileName.Text) = ".xls" And txtSheet.Text = "" Then
            MessageBox.Show("シート名を入力してください。", "★かんたん重複ソート★")
            txtSheet.Focus()
            Exit Sub
        End If
        If Not fCheckExists Then
            If File.Exists(txtFileName.Text) Then
                ' 存在している場合
                Dim buf As String
                buf = "ファイル " & txtFileName.Text & "は既に存在します。" & vbCr & "置き換えますか？"
                If MessageBox.Show(buf, "出力ファイルの選択", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                    txtFileName.Focus()
                    Exit Sub
                End If
                Try
                    ' Opening and closing a reader only checks that the existing file can be
                    ' opened; if it cannot, the error is shown and the form stays open.
                    Dim r As New StreamReader(txtFileName.Text, System.Text.Encoding.Default)
                    r.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "★かんたん重複ソート★", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If
        End If
        OutFileName = txtFileName.Text
        OutSheetName = txtSheet.Text
        outHeader = chkHeader.Checked
        ' Return OK is set only on this path, after the three shared values have been written.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged
        ' A name typed by hand is checked again in btnOk; btnOpen sets the flag after this.
        fCheckExists = False ' 存在チェックを行う
        If Path.GetExtension(txtFileName.Text) = ".xls" Then
            txtSheet.Text = wInSheetName
            txtSheet.Enabled = True
        Else
            txtSheet.Text = ""
            txtSheet.Enabled = False
        End If
    End Sub
End Class
