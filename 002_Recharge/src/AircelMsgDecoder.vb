''' <summary>
''' Turns a reply message into a status string: the word success, failed or balance followed by
''' words picked by position, or else the result of frmFunction.ChckDictionary for a fixed service
''' key. Any exception, such as an index past the last word, returns the text built up to that
''' point.
''' </summary>
Class AircelMsgDecoder : Implements MessageDecoder

    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim val As Object = ""
        Try
            If msg.Contains("is successful") Then
                val = "success"
                ' Splitting on single spaces gives words w0 to wN, so the result reads "success w8
                ' w5 w15 w2".
                Dim aa = msg.Split(" ")
                val = val + " " + aa(8)
                val = val + " " + aa(5)
                val = val + " " + aa(15)
                val = val + " " + aa(2)
            ElseIf msg.Contains("failed transaction number") Then
                val = "failed"
                ' Consecutive delimiters such as a comma followed by a space give empty entries,
                ' and those entries count toward the indices below.
                Dim aa = msg.Split(" "c, ","c, "."c)
                val = val + " " + aa(16)
                val = val + " " + aa(13)
                val = val + " " + aa(22)
                val = val + " " + aa(10)
            ElseIf msg.Contains("balance") Then
                val = "balance"
                Dim aa = msg.Split(" "c, ":"c)
                val = val + " " + aa(7)
            Else
                Dim ff As New frmFunction
                val = val + ff.ChckDictionary("aircel", msg)
            End If
        Catch ex As Exception
        End Try
        Return val
    End Function
End Class
