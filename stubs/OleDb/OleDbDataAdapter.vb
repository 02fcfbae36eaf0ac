' Stands in for System.Data.OleDb.OleDbDataAdapter, which Mono does not implement: Fill only.

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Unlike OleDb's, this Fill won't open a closed connection.
    ''' </summary>
    Public Class OleDbDataAdapter
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            sql = selectCommandText
            connection = selectConnection
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Return DirectCast(connection.Run(sql, New List(Of OleDbParameter), True), OleDbDataReader).Fill(dataTable)
        End Function
    End Class

End Namespace
