' Returns ChckDictionary's reading of a reply under the key "dishtv", or an empty string if that
' call throws.
Imports System.Web

Class DishDTHMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try

            Dim obj As New frmFunction
            rs += obj.ChckDictionary("dishtv", msg)
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
