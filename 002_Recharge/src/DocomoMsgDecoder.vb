Imports System.Web

''' <summary>
''' Classifies a Docomo reply by the first phrase it contains and builds a space-separated status
''' line: success, balance, unsuccessful or Failed, with fields picked by index from the split text.
''' The failure branches append fixed "0.0" and "NA" fields instead of reading them from the text.
''' Unrecognised text goes to ChckDictionary under "docomo". An exception leaves whatever part of
''' the string was already built.
''' </summary>
Class DocomoMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("is completed") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(8)
                rs += " " + b(4)
                rs += " " + b(17)
                rs += " " + b(21)
            ElseIf msg.Contains("balance") And msg.Contains("GSM") And msg.Contains("CDMA") Then
                rs = "balance"
                Dim b() As String = msg.Split(New Char() {" "c, "."c, "-"c})
                ' Splitting on dots separates the whole and decimal parts, so 45.50 becomes the
                ' pieces 45 and 50, which are rejoined here with a dot.
                rs += " " + b(10) + "." + b(11)
            ElseIf msg.Contains("balance") And msg.Contains("GSM") Then
                rs = "balance"
                Dim b() As String = msg.Split(New Char() {" "c, "."c, "-"c})
                rs += " " + b(7) + "." + b(8)
            ElseIf msg.Contains("requested recharge is not applicable") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(11)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("cannot be processed due to system error") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(7)
                rs += " 0.0"
                rs += " NA"
            ElseIf msg.Contains("ER GFLX") Then
                rs = "Failed"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(3)
                rs += " " + b(4)
                rs += " 0.0"
                rs += " NA"
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("docomo", msg)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
