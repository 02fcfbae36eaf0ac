' Stands in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection, OleDbParameter and OleDbType,
' which Mono does not implement: Access SQL run on the stand-in OleDbConnection, "?" values by position.

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection
        ' The connection's own transaction holds whatever runs on it, so this is only kept.
        Public Property Transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            sql = cmdText
            Me.connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return CInt(connection.Run(sql, Parameters.Items, False))
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return DirectCast(connection.Run(sql, Parameters.Items, True), OleDbDataReader)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Items.Add(New OleDbParameter With {.OleDbType = oleDbType})
            Return Items(Items.Count - 1)
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Items.Add(New OleDbParameter With {.Value = value})
            Return Items(Items.Count - 1)
        End Function
    End Class

    Public Class OleDbParameter
        Public Property Value As Object
        Friend OleDbType As OleDbType
    End Class

    Public Enum OleDbType
        [Date] = 7
    End Enum

End Namespace
