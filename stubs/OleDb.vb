' Stand-in for System.Data.OleDb with the Microsoft.Jet.OLEDB.4.0 provider, which can't be had here.
' It holds only the members that the program calls. A Jet data source (.mdb) is an SQLite database,
' opened through Mono.Data.Sqlite; the Jet SQL that the program sends is translated where SQLite
' would refuse it or read it otherwise: DELETE * FROM, the aggregates First and Last (by input
' order), and the column types of CREATE TABLE, enforced as Jet enforces them. A Date field keeps
' the text that it was given, and sorts and groups by the date that the text reads as.
' A data source whose Extended Properties name Excel 8.0 is an .xls workbook, read whole with
' ExcelDataReader: its sheets are its tables, named with a trailing $, read as HDR=NO reads them.
Imports System.Text.RegularExpressions
Imports ExcelDataReader
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection
        Friend Workbook As DataSet

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetFirst))
            SqliteFunction.RegisterFunction(GetType(JetLast))
            SqliteFunction.RegisterFunction(GetType(JetIsDate))
            SqliteFunction.RegisterFunction(GetType(JetDate))
        End Sub

        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = ConnectionString
            If builder.ContainsKey("Extended Properties") AndAlso CStr(builder("Extended Properties")).Contains("Excel 8.0") Then
                Workbook = ReadWorkbook(DataSource(ConnectionString))
            Else
                Sqlite = OpenSqlite(ConnectionString)
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
            Workbook = Nothing
        End Sub

        ''' <summary>
        ''' The tables of the data source, their names in column 2 (TABLE_NAME).
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim table As New DataTable("Tables")
            For Each name As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                table.Columns.Add(name)
            Next
            If Workbook IsNot Nothing Then
                For Each sheet As DataTable In Workbook.Tables
                    table.Rows.Add(Nothing, Nothing, sheet.TableName, "TABLE")
                Next
                Return table
            End If
            Dim reader As OleDbDataReader = New OleDbCommand("SELECT name FROM sqlite_master WHERE type = 'table'", Me).ExecuteReader()
            While reader.Read()
                table.Rows.Add(Nothing, Nothing, reader(0), "TABLE")
            End While
            Return table
        End Function

        ''' <summary>
        ''' Every sheet as a table of one column per sheet column: numbers Double, text String, dates
        ''' DateTime, an empty cell DBNull.
        ''' </summary>
        Private Shared Function ReadWorkbook(ByVal file As String) As DataSet
            Dim book As New DataSet()
            Using stream As IO.Stream = IO.File.OpenRead(file), reader As IExcelDataReader = ExcelReaderFactory.CreateBinaryReader(stream)
                Do
                    Dim sheet As DataTable = book.Tables.Add(reader.Name & "$")
                    For i As Integer = 1 To reader.FieldCount
                        sheet.Columns.Add("F" & i, GetType(Object))
                    Next
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To reader.FieldCount - 1
                            values(i) = If(reader.GetValue(i), DBNull.Value)
                        Next
                        sheet.Rows.Add(values)
                    End While
                Loop While reader.NextResult()
            End Using
            Return book
        End Function

        ''' <summary>
        ''' The Data Source of a Jet connection string, backslashes taken as this system's separator.
        ''' </summary>
        Friend Shared Function DataSource(ByVal jetConnection As String) As String
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = jetConnection
            Return CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Friend Shared Function OpenSqlite(ByVal jetConnection As String) As SqliteConnection
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = DataSource(jetConnection)
            builder.FailIfMissing = True
            Dim connection As New SqliteConnection(builder.ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' First(rowid, value): the value of the group's first row in input order.
        ''' </summary>
        <SqliteFunction(Name:="First", Arguments:=2, FuncType:=FunctionType.Aggregate)>
        Private Class JetFirst
            Inherits SqliteFunction

            Protected Overridable Function Replaces(ByVal rowid As Long, ByVal kept As Long) As Boolean
                Return rowid < kept
            End Function

            Public Overrides Sub [Step](ByVal args As Object(), ByVal stepNumber As Integer, ByRef contextData As Object)
                If contextData Is Nothing OrElse Replaces(CLng(args(0)), CLng(contextData(0))) Then
                    contextData = args.Clone()
                End If
            End Sub

            Public Overrides Function Final(ByVal contextData As Object) As Object
                If contextData Is Nothing Then Return DBNull.Value
                Return contextData(1)
            End Function
        End Class

        ''' <summary>
        ''' Last(rowid, value): the value of the group's last row in input order.
        ''' </summary>
        <SqliteFunction(Name:="Last", Arguments:=2, FuncType:=FunctionType.Aggregate)>
        Private Class JetLast
            Inherits JetFirst

            Protected Overrides Function Replaces(ByVal rowid As Long, ByVal kept As Long) As Boolean
                Return rowid > kept
            End Function
        End Class

        ''' <summary>
        ''' JetIsDate(value): 1 where the text reads as a date, as a Jet Date field takes it.
        ''' </summary>
        <SqliteFunction(Name:="JetIsDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class JetIsDate
            Inherits SqliteFunction

            Public Overrides Function Invoke(ByVal args As Object()) As Object
                Return If(IsDate(args(0)), 1, 0)
            End Function
        End Class

        ''' <summary>
        ''' The collation of a Date field: texts compare by the dates that they read as.
        ''' </summary>
        <SqliteFunction(Name:="JetDate", FuncType:=FunctionType.Collation)>
        Private Class JetDate
            Inherits SqliteFunction

            Public Overrides Function Compare(ByVal param1 As String, ByVal param2 As String) As Integer
                Return Date.Compare(CDate(param1), CDate(param2))
            End Function
        End Class
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection()

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            sql = cmdText
            Me.connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' The whole result is read at once, so no statement stays open on the connection.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            If connection.Workbook IsNot Nothing Then
                Return ReadSheet()
            End If
            Using command As SqliteCommand = ToSqlite(), reader As SqliteDataReader = command.ExecuteReader()
                Dim rows As New List(Of Object())
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    rows.Add(values)
                End While
                Return New OleDbDataReader(rows, reader.FieldCount)
            End Using
        End Function

        Public Sub Dispose()
        End Sub

        ''' <summary>
        ''' SELECT * FROM [name$], a ] in the name doubled: every row of that sheet.
        ''' </summary>
        Private Function ReadSheet() As OleDbDataReader
            Dim query As Match = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+\[((?:[^\]]|\]\])*)\]\s*;?\s*$", RegexOptions.IgnoreCase)
            Dim sheet As DataTable = If(query.Success, connection.Workbook.Tables(query.Groups(1).Value.Replace("]]", "]")), Nothing)
            If sheet Is Nothing Then
                Throw New InvalidOperationException("The sheet of '" & sql & "' is not in the workbook.")
            End If
            Return New OleDbDataReader(sheet.Rows.Cast(Of DataRow)().Select(Function(row) row.ItemArray).ToList(), sheet.Columns.Count)
        End Function

        Private Function ToSqlite() As SqliteCommand
            Dim command As New SqliteCommand(Translate(sql), connection.Sqlite)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command
        End Function

        Private Shared Function Translate(ByVal jetSql As String) As String
            Dim create As Match = Regex.Match(jetSql, "^\s*CREATE\s+TABLE\s+(\S+)\s*\((.*)\)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If create.Success Then
                Dim fields As New List(Of String)
                For Each field As String In Regex.Split(create.Groups(2).Value, ",(?![^(]*\))")
                    fields.Add(JetField(field.Trim()))
                Next
                Return "CREATE TABLE " & create.Groups(1).Value & " (" & String.Join(", ", fields) & ");"
            End If
            ' Quoted literals are matched first and kept as they are.
            Return Regex.Replace(jetSql, "'(?:[^']|'')*'|^\s*DELETE\s+\*\s+FROM\b|\b(First|Last)\s*\(", AddressOf TranslateMatch, RegexOptions.IgnoreCase)
        End Function

        Private Shared Function TranslateMatch(ByVal m As Match) As String
            If m.Value.StartsWith("'") Then Return m.Value
            If m.Groups(1).Success Then Return m.Groups(1).Value & "(rowid, "
            Return "DELETE FROM"
        End Function

        ''' <summary>
        ''' Integer is Jet's Long: whole numbers in its range, anything else refused. Date takes text
        ''' that reads as a date. TEXT(n) refuses longer text. Text compares without regard to case.
        ''' </summary>
        Private Shared Function JetField(ByVal field As String) As String
            Dim m As Match = Regex.Match(field, "^(\S+)\s+(\w+)\s*(?:\(\s*(\d+)\s*\))?$")
            If Not m.Success Then Return field
            Dim name As String = m.Groups(1).Value
            Select Case m.Groups(2).Value.ToUpperInvariant()
                Case "INTEGER"
                    Return String.Format("{0} INTEGER CHECK (typeof({0}) = 'integer' AND {0} BETWEEN -2147483648 AND 2147483647)", name)
                Case "DATE"
                    Return String.Format("{0} TEXT COLLATE JetDate CHECK (JetIsDate({0}))", name)
                Case "TEXT"
                    If m.Groups(3).Success Then
                        Return String.Format("{0} TEXT COLLATE NOCASE CHECK (length({0}) <= {1})", name, m.Groups(3).Value)
                    End If
                    Return name & " TEXT COLLATE NOCASE"
            End Select
            Return field
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' Bound by position to the ? marks, as OleDb binds them; the name is not used.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly rows As List(Of Object())
        Private position As Integer = -1
        Public ReadOnly FieldCount As Integer

        Friend Sub New(ByVal rows As List(Of Object()), ByVal fieldCount As Integer)
            Me.rows = rows
            Me.FieldCount = fieldCount
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            position += 1
            Return position < rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return rows(position)(ordinal)
            End Get
        End Property

        ''' <summary>
        ''' The rows were read whole, so nothing is left open to release.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace
