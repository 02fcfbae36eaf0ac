Imports System.Web

''' <summary>
''' Reads a Globe reply: a "has loaded" text gives "success" and four positional fields, and a
''' "Balance" text gives "balance" and an amount. Any other text returns an empty string, because
''' this decoder has no dictionary fallback.
''' </summary>
Class GlobeMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("has loaded") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(10)
                rs += " " + b(5)
                ' The P is removed from the amount, and the decimal part, which the dot split put
                ' in b(18), is rejoined.
                rs += " " + b(17).Replace("P", "") + "." + b(18)
                rs += " " + b(20).Replace("Ref:", "")


            ElseIf msg.Contains("Balance") Then
                rs = "balance"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(5) + "." + b(6)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
