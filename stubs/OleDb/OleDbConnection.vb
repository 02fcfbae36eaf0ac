' Stands in for System.Data.OleDb.OleDbConnection, which Mono does not implement: the Access data file
' named by the connection string is a SQLite file (through Mono.Data.Sqlite), made from the schema.sql
' shipped beside it when it does not exist yet.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Private db As SqliteConnection
        ' Columns of each table in order, and the names of the Date/Time columns.
        Private ReadOnly tables As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly dateColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            For Each f In {GetType(JetFormat), GetType(JetFirst), GetType(JetLast)}
                SqliteFunction.RegisterFunction(f)
            Next
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If db IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim b As New Common.DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            ' The program builds the path with "\" after its own folder.
            Dim dataFile = CStr(b("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
            Dim schema = Path.Combine(Path.GetDirectoryName(dataFile), "schema.sql")
            If Not File.Exists(schema) Then schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "schema.sql")
            Dim ddl = If(File.Exists(dataFile), Nothing, File.ReadAllText(schema))
            db = New SqliteConnection("Data Source=" & dataFile)
            db.Open()
            If ddl IsNot Nothing Then Call New SqliteCommand(ddl, db).ExecuteNonQuery()
            For Each name In Query("select name from sqlite_master where type='table'")
                tables(name) = Query("select name from pragma_table_info('" & name & "')").ToArray()
                dateColumns.UnionWith(Query("select name from pragma_table_info('" & name & "') where type like 'date%'"))
            Next
        End Sub

        Private Function Query(sql As String) As List(Of String)
            Dim l As New List(Of String)
            Using r = New SqliteCommand(sql, db).ExecuteReader()
                While r.Read()
                    l.Add(r.GetString(0))
                End While
            End Using
            Return l
        End Function

        Public Sub Close()
            SyncLock Me
                If db IsNot Nothing Then db.Close()
                db = Nothing
            End SyncLock
        End Sub

        ' A transaction on the connection: what runs on it from now on is kept or undone together.
        Public Function BeginTransaction() As OleDbTransaction
            SyncLock Me
                If db Is Nothing Then Throw New InvalidOperationException("The connection's current state is closed.")
                Return New OleDbTransaction With {.Connection = Me, .Tran = db.BeginTransaction()}
            End SyncLock
        End Function

        ' Runs one statement at a time on this connection. A query's rows are all read at once, so its
        ' reader may stay open while other commands run, as Access allowed.
        Friend Function Run(sql As String, parameters As List(Of OleDbParameter), isQuery As Boolean) As Object
            Dim jet As New JetSql(sql, tables, dateColumns)
            SyncLock Me
                If db Is Nothing Then Throw New InvalidOperationException("The connection's current state is closed.")
                Using cmd As New SqliteCommand(jet.Text, db)
                    For Each v In jet.Bind(parameters)
                        cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
                    Next
                    If Not isQuery Then Return cmd.ExecuteNonQuery()
                    Using r = cmd.ExecuteReader()
                        Return New OleDbDataReader(r)
                    End Using
                End Using
            End SyncLock
        End Function
    End Class

    ' Stands in for System.Data.OleDb.OleDbTransaction; Connection is Nothing once it is committed or rolled back.
    Public Class OleDbTransaction
        Public Property Connection As OleDbConnection
        Friend Tran As SqliteTransaction

        Public Sub Commit()
            Tran.Commit()
            Connection = Nothing
        End Sub

        Public Sub Rollback()
            Tran.Rollback()
            Connection = Nothing
        End Sub
    End Class

End Namespace
