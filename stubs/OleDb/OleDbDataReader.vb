' Stands in for System.Data.OleDb.OleDbDataReader, which Mono does not implement: the rows of one query,
' read at once, with values typed as Access gives them (Date, Boolean, Integer, Double, String, DBNull).
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Private ReadOnly names As String()
        Private ReadOnly types As Type()
        Private ReadOnly rows As New List(Of Object())
        Private row As Integer = -1

        Friend Sub New(r As SqliteDataReader)
            names = Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetName(i)).ToArray()
            types = Enumerable.Range(0, r.FieldCount).Select(Function(i) If(r.GetFieldType(i) Is GetType(Long), GetType(Integer), r.GetFieldType(i))).ToArray()
            While r.Read()
                Dim values(names.Length - 1) As Object
                For i = 0 To values.Length - 1
                    Try
                        values(i) = r.GetValue(i)
                    Catch ex As FormatException
                        ' Text in a Date/Time column that is not a stored date comes back as it is.
                        values(i) = r.GetString(i)
                    End Try
                    ' Text in a column that takes a number type from the first half of a UNION reads as 0
                    ' (e.g. '-' beside amounts): it stays text, as Access gives it.
                    If (TypeOf values(i) Is Long OrElse TypeOf values(i) Is Double) AndAlso CDbl(values(i)) = 0 Then
                        Try
                            values(i) = r.GetString(i)
                        Catch ex As InvalidCastException
                        End Try
                    End If
                    ' Access numbers are Long (Int32); SQLite gives Int64.
                    If TypeOf values(i) Is Long AndAlso CLng(values(i)) >= Integer.MinValue AndAlso CLng(values(i)) <= Integer.MaxValue Then values(i) = CInt(values(i))
                Next
                rows.Add(values)
            End While
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return names.Length
            End Get
        End Property

        Public Function Read() As Boolean
            row += 1
            Return row < rows.Count
        End Function

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return rows(row)(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim i = Array.FindIndex(names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(i)
            End Get
        End Property

        Public Function GetName(ordinal As Integer) As String
            Return names(ordinal)
        End Function

        Public Function GetValue(ordinal As Integer) As Object
            Return Item(ordinal)
        End Function

        Public Function GetString(ordinal As Integer) As String
            Return DirectCast(Item(ordinal), String)
        End Function

        Public Sub Close()
            rows.Clear()
        End Sub

        ' Adds the columns (when the table has none) and the rows to a DataTable. A column takes the type
        ' of its values, or the column's declared type when it has none, or Object when they differ.
        Friend Function Fill(table As DataTable) As Integer
            If table.Columns.Count = 0 Then
                For i = 0 To names.Length - 1
                    Dim c = i
                    Dim found = rows.Where(Function(v) Not TypeOf v(c) Is DBNull).Select(Function(v) v(c).GetType()).Distinct().ToList()
                    Dim name = names(i)
                    While table.Columns.Contains(name)
                        name &= "1"
                    End While
                    table.Columns.Add(name, If(found.Count = 1, found(0), If(found.Count = 0, types(i), GetType(Object))))
                Next
            End If
            For Each values In rows
                table.Rows.Add(values)
            Next
            Return rows.Count
        End Function
    End Class

End Namespace
