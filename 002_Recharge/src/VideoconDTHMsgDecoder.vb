Imports System.Web

''' <summary>
''' Returns ChckDictionary's reading of a reply under the key "videocond2h", or an empty string if
''' that call throws.
''' </summary>
Class VideoconDTHMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            Dim obj As New frmFunction
            rs += obj.ChckDictionary("videocond2h", msg)
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
