Imports System.Web

''' <summary>
''' Maps a Vodafone reply to a status line by testing phrases in order: success, invalid, three
''' unsuccessful cases, balance, and Insufficient, which is reported as "critical". Otherwise it
''' falls back to ChckDictionary under "vodafone". Most branches split on spaces only, so a field
''' keeps any attached dots and commas, which are then stripped or cut by hand.
''' </summary>
Class VodafoneMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object
        Try
            rs = ""
            If msg.Contains("is successful") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c})
                ' A longer field is cut to the 10 characters that end one character before its
                ' end. For a 13-character field, Substring(2, 10) drops the first two characters
                ' and the last one.
                If b(8).Length > 10 Then
                    b(8) = b(8).Substring(b(8).Length - 11, 10)
                End If
                rs += " " + b(8).Replace(",", "")
                rs += " " + b(4).Replace(".0", "")
                ' Only the part of field 19 before its first dot is kept, so 250.75 gives 250.
                rs += " " & b(19).Split(New Char() {"."c}).GetValue(0)
                rs += " " + b(11)
            ElseIf msg.Contains("Refill amount") And msg.Contains("is not valid") Then
                rs = "invalid"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(10)
                rs += " " + b(4)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("unsupported network") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(0)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("next refill can be done") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c})
                rs += " " + b(2)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("request cannot be processed") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c})
                rs += " " + b(3)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("Balance") Then
                rs = "balance"
                Dim b() As String = msg.Split(New Char() {" "c})
                b(5) = b(5).Replace(",", "")
                ' After the commas are removed, the last character of the field is dropped, so
                ' "1,200." becomes "1200".
                b(5) = b(5).Substring(0, b(5).Length - 1)
                rs += " " + b(5)
            ElseIf msg.Contains("Insufficient") Then
                ' Field 5 is handled the same way as in the balance branch, but the status word is
                ' "critical".
                rs = "critical"
                Dim b() As String = msg.Split(New Char() {" "c})
                b(5) = b(5).Replace(",", "")
                b(5) = b(5).Substring(0, b(5).Length - 1)
                rs += " " + b(5)
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("vodafone", msg)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
