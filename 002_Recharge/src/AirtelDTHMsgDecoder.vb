' Returns ChckDictionary's reading of an Airtel DTH reply under the key "airteldth", or an empty
' string if that call throws.
Imports System.Web

Class AirtelDTHMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            Dim obj As New frmFunction
            rs += obj.ChckDictionary("airteldth", msg)
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
