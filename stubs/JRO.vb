' Stand-in for JRO.JetEngine of the JRO COM library (Jet and Replication Objects), which can't be had
' here. The work database is an SQLite file (see OleDb.vb), compacted by SQLite's VACUUM INTO.
Imports System.Data.OleDb
Imports Mono.Data.Sqlite

Namespace Global.JRO

    Public Class JetEngine

        ''' <summary>
        ''' Writes a compacted copy of the source database at the destination, both named by the
        ''' Data Source of their connection strings. A destination that exists is refused, as JRO does.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Dim destination As String = OleDbConnection.DataSource(DestConnection)
            If System.IO.File.Exists(destination) Then
                Throw New System.IO.IOException("Database '" & destination & "' already exists.")
            End If
            Using source As SqliteConnection = OleDbConnection.OpenSqlite(SourceConnection), _
                  command As New SqliteCommand("VACUUM INTO ?", source)
                command.Parameters.Add(New SqliteParameter() With {.Value = destination})
                command.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
