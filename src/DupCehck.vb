Option Strict Off
Option Explicit On 
Imports System.Diagnostics.Debug
Imports System.Data.OleDb
''' <summary>
''' Public module members are visible across the DupCheck namespace without qualification, so forms
''' use ApplName and fStop directly.
''' </summary>
Module DupCehck

    'アプリケーション定数・スタティック変数
    Public Const ApplName As String = "★かんたん重複ソート★"
    '定数定義
    Public Const MaxField As Integer = 252 '最大フィールド数
    '使用変数定義
    Public ApplPath As String '実行パス
    Public ApplKind As String '動作モード
    Public fErrorSkip As Boolean '読込エラースキップフラグ
    ''' <summary>
    ''' Set to True by the abort dialog's button or Esc key.
    ''' </summary>
    Public fStop As Boolean '中止フラグ

    'オプション設定(XMLファイル格納)変数定義
    Public InFileName As String '入力ファイル名またはフォルダ名
    Public InSheetName As String '入力シート名
    Public FieldCnt As Integer '入力フィールド数
    ''' <summary>
    ''' These arrays start as Nothing until sized with ReDim.
    ''' </summary>
    Public FieldName() As String '入力フィールド名
    Public FieldType() As Integer ' フィールドタイプ
    Public FieldWhere() As Integer '入力フィールド位置（空白なら-1）
    Public SortField() As Integer '重複ソート指定フィールド
    Public SortType() As Integer ' ソート指定のタイプ(1:昇順 2:降順)
    Public SortWhere() As Integer '重複ソート指定フィールド位置
    Public OutFileName As String '出力ファイル名
    Public OutSheetName As String '出力シート名
    Public outHeader As Boolean '出力フィールド名付加
    Public fFirstRec As Boolean '重複する１行目のみ出力
    Public fSplitTab As Boolean 'タブ分割
    Public fSplitCom As Boolean 'カンマ分割
    Public fSplitAuto As Boolean '自動分割

    'その他の変数定義
    Public MDBConn As OleDbConnection
    Public MDBPath As String
    Public ReadCnt As Integer
    Public ErrorCnt As Integer
    Public WriteCnt As Integer

    ''' <summary>
    ''' Mono's combo cell neither shows nor commits the ValueMember of a DataSource, so the combo
    ''' columns of frmDupSet and frmSortSet list the Display texts of their code tables and each cell
    ''' holds a text. A code is its text's place in the list, counted from 1 as the tables number them;
    ''' a code that the list lacks (0 for a field with no setting yet) leaves the cell empty.
    ''' </summary>
    Public Function ComboText(ByVal column As DataGridViewColumn, ByVal code As Integer) As Object
        Dim items As DataGridViewComboBoxCell.ObjectCollection = CType(column, DataGridViewComboBoxColumn).Items
        If code < 1 OrElse code > items.Count Then Return Nothing
        Return items(code - 1)
    End Function

    ''' <summary>
    ''' Lists the Display texts of a code table in a combo column, in the table's order.
    ''' </summary>
    Public Sub ComboList(ByVal column As DataGridViewComboBoxColumn, ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            column.Items.Add(row("Display"))
        Next
    End Sub

    ''' <summary>
    ''' The code of a combo cell's text; 0 for an empty cell.
    ''' </summary>
    Public Function ComboCode(ByVal cell As DataGridViewCell) As Integer
        Return CType(cell.OwningColumn, DataGridViewComboBoxColumn).Items.IndexOf(cell.Value) + 1
    End Function

End Module
