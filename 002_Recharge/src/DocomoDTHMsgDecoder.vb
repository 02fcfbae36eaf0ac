' Reads a Docomo DTH reply. A text that names D2H and says "successful", or one that says "is
' completed", becomes "success" plus four fields picked by position after splitting on spaces,
' commas and dots. Other replies go to ChckDictionary under "docomo". A D2H text without
' "successful" returns an empty string.
Imports System.Web

Class DocomoDTHMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("D2H") Then
                If msg.Contains("successful") Then
                    rs = "success"
                    ' The fields are output in the order of indexes 8, 4, 16 and 24, and each
                    ' index relies on the reply keeping the same wording.
                    Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                    rs += " " + b(8)
                    rs += " " + b(4)
                    rs += " " + b(16)
                    rs += " " + b(24)
                End If
            ElseIf msg.Contains("is completed") Then
                If msg.Contains("is completed") Then
                    rs = "success"
                    Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                    rs += " " + b(8)
                    rs += " " + b(4)
                    rs += " " + b(17)
                    rs += " " + b(21)
                End If
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("docomo", msg)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
