' Turns an operator reply into a space-separated result string: a status word followed by fields
' cut from fixed positions of the split text. The branches are tested in order and the first
' phrase found wins, so a reply containing both "RC SUCCESS" and "BALANCE" is read as a recharge.
' Unmatched text goes to ChckDictionary under the key "airtel". An index outside the split array
' throws, is caught, and whatever part of the string was already built is returned.
Imports System.Web

Class AirtelMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("RECHARGE SUCCESS") Then
                rs = "success"
                ' Splitting only on dots keeps each labelled segment whole, such as "Cust:..." at
                ' index 1, so stripping the label leaves just the value.
                Dim b() As String = msg.Split(New Char() {"."c})
                rs += " " + b(1).Replace("Cust:", "")
                rs += " " + b(2).Replace("Amt:", "")
                rs += " " + b(8).Replace("CurrBal:", "").Replace(",", "")
                rs += " " + b(12).Replace("TxID ", "")
            ElseIf msg.Contains("POSTPAID BILLPAY SUCCESSFUL") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {"."c, "&"c, " "c})
                rs += " " + b(4).Replace("Cust:", "")
                rs += " " + b(5).Replace("Amt:", "")
                rs += " " + b(12).Replace("CurrBal:", "").Replace(",", "")
                rs += " " + b(14).Replace("TxID", "")
            ElseIf msg.Contains("RC SUCCESS") Then
                rs = "success"
                ' Empty entries are removed here, so a space after a dot or a double space does
                ' not shift the later indexes.
                Dim b() As String = msg.Split(New Char() {" "c, "."c}, StringSplitOptions.RemoveEmptyEntries)
                rs += " " + b(2).Replace("Cust:", "")
                rs += " " + b(3).Replace("Amt:", "")
                ' The dot split breaks a balance such as CurrBal:1,234.50 into "CurrBal:1,234" and
                ' "50"; after the label and comma are dropped, the pieces are rejoined with a dot
                ' to give 1234.50.
                rs += " " + b(11).Replace("CurrBal:", "").Replace(",", "") + "." + b(12)
                rs += " " + b(17)
            ElseIf msg.Contains("Loading not successful") Then
                rs = "failed"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(4)
                rs += " " + b(9).Replace("CurrBal:", "").Replace(",", "") + "." + b(10)
                rs += " " + b(12).Replace("TxID ", "")
            ElseIf msg.Contains("Recharge not successful") Then
                rs = "failed"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(7)
                rs += " " + b(16).Replace(",", "") + "." + b(17)
                rs += " " + b(10)
            ElseIf msg.Contains("WERE NOT SUCCESSFULLY") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(13)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("BALANCE") Then
                rs = "balance"
                Dim b() As String = msg.Split(New Char() {" "c})
                rs += " " + b(6).Replace(",", "")
            ElseIf msg.Contains("dth successful") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, "."c})
                rs += " " + b(8).Replace(".", "").Substring(1, b(8).Length - 1)
                rs += " " + b(2).Replace(",", "")
                rs += " " + b(11).Replace(",", "")
                rs += " " + b(14)
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("airtel", msg)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
