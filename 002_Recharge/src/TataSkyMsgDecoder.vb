' Decodes one operator's reply into a "success ..." string when it contains "Usage Value" or "is
' completed". Any other reply is passed to frmFunction.ChckDictionary under "tatasky". Exceptions
' are swallowed and the partly built string is returned.
Imports System.Data.OleDb
Imports System.Web.HttpUtility
Imports agsXMPP


Class TataSkyMsgDecoder
    Implements MessageDecoder
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status

        Dim decodedmsg As Object = ""
        Dim firsthalfmsg As Object = ""
        Dim secondhalfmsg As Object = ""
        Try
            If msg.Contains("Usage Value") = True Then
                ' The text from "SubName" up to "Usage Value" is cut out before splitting. If
                ' "SubName" is absent, Substring(0, -1) throws and an empty string is returned.
                firsthalfmsg = msg.Substring(0, msg.IndexOf("SubName"))
                secondhalfmsg = msg.Substring(msg.IndexOf("Usage Value"))
                msg = firsthalfmsg + secondhalfmsg
                decodedmsg = "success"
                ' Backslashes, spaces, periods and commas all split the text, and empty entries
                ' are dropped.
                Dim parts() As String = msg.Split(New [Char]() {Chr(92), Chr(92), Chr(92), " "c, "."c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                ' Two token layouts are told apart by whether token 1 carries the "SubId" label.
                ' In both layouts the id, with its label stripped, is appended last.
                If parts(1).Contains("SubId") = True Then
                    decodedmsg += " " & parts(2).Replace("Usage", "").Replace(vbLf, "")
                    decodedmsg += " " & parts(4).Replace(",", "")
                    decodedmsg += " " & parts(6).Replace(",", "")
                    decodedmsg += " " & parts(1).Replace("SubId", "")
                Else
                    decodedmsg += " " & parts(4).Replace("SubName", "")
                    decodedmsg += " " & parts(7).Replace(",", "")
                    decodedmsg += " " & parts(10).Replace(",", "")
                    decodedmsg += " " & parts(2).Replace("SubId", "")
                End If
            ElseIf msg.Contains("is completed") = True Then
                decodedmsg = "success"
                ' Empty entries are kept here, so indices 8, 4, 17 and 21 also count the blank
                ' tokens left by ", " or ". ".
                Dim parts() As String = msg.Split(New [Char]() {" "c, ","c, "."c})
                decodedmsg += " " & parts(8)
                decodedmsg += " " & parts(4)
                decodedmsg += " " & parts(17)
                decodedmsg += " " & parts(21)
            Else
                Dim frmchckdic As New frmFunction
                decodedmsg += frmchckdic.ChckDictionary("tatasky", msg)
            End If
        Catch ex As Exception

        End Try

        Return decodedmsg
    End Function
End Class
