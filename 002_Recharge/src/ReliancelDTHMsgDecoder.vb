Imports System.Web

''' <summary>
''' Turns a Reliance DTH "has been transferred" reply into "success" followed by the split pieces at
''' indexes 11, 6, 24 and 17, in that order. Anything else goes to ChckDictionary under
''' "reliancebigtv".
''' </summary>
Class ReliancelDTHMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("has been transferred") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(11)
                rs += " " + b(6)
                rs += " " + b(24)
                rs += " " + b(17)
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("reliancebigtv", msg)
            End If

        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
