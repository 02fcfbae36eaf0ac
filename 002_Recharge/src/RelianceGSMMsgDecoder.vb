Imports System.Web

''' <summary>
''' Maps a Reliance GSM reply to a status line using the first of four phrases it contains, taking
''' fields by position from the text split on spaces, commas and dots. Other replies go to
''' ChckDictionary under "reliancegsm". Where a branch does not read a field from the text, it
''' appends a fixed "0", "N.A" or "N.A." value instead.
''' </summary>
Class RelianceGSMMsgDecoder
    Implements MessageDecoder
    Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim rs As Object = ""
        Try
            If msg.Contains("is successful") Then
                rs = "success"
                ' The first two branches drop empty entries, so a comma followed by a space counts
                ' as a single break. The later two branches keep empty entries, and their indexes
                ' count those empty pieces.
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c}, StringSplitOptions.RemoveEmptyEntries)
                rs += " " + b(5)
                rs += " " + b(3)
                rs += " " + b(13)
                rs += " " + "N.A"
            ElseIf msg.Contains("postpaid bill payment of") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c}, StringSplitOptions.RemoveEmptyEntries)
                rs += " " + b(12)
                rs += " " + b(9)
                rs += " " + "0"
                rs += " " + "N.A"
            ElseIf msg.Contains("has been successful") Then
                rs = "success"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(8)
                rs += " " + b(6)
                rs += " " + b(17)
                rs += " " + "0"
            ElseIf msg.Contains("request could not be processed") Then
                rs = "unsuccessful"
                Dim b() As String = msg.Split(New Char() {" "c, ","c, "."c})
                rs += " " + b(10)
                rs += " " + "0"
                rs += " " + "N.A."
            Else
                Dim obj As New frmFunction
                rs += obj.ChckDictionary("reliancegsm", msg)
            End If
        Catch ex As Exception

        End Try
        Return rs
    End Function

End Class
