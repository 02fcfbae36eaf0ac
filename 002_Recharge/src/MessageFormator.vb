' Six decoder classes implement MessageDecoder.Status, and each one turns a single operator's
' reply text into a short status string separated by spaces. The phrase-matching decoders split
' the reply on fixed delimiters. They then put "success" or "balance" first and append tokens
' taken from fixed positions. Videocon and Bsnl pass the whole reply to
' frmFunction.ChckDictionary. Uninor, Mtnl and MTS also use that lookup for replies their phrase
' checks do not match, but Loop does not, so an unmatched Loop reply returns an empty string.
' Exceptions are swallowed, so the caller gets whatever was built before the failure.
Imports System.Data.OleDb
Imports System.Web.HttpUtility
Imports agsXMPP

Class VideoconGSMMsgDecoder
    Implements MessageDecoder
    ''' <summary>
    ''' to get the message and decode that according to the specified commands
    ''' </summary>
    ''' <param name="msg">recived message which contains the recharge status of the recharge operation performed by channel</param>
    ''' <returns>a String which contains the meaning ful information sent by channel to parent agent</returns>
    ''' <remarks></remarks>
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        '        Success: "SerialNo Amount Documentno  and subscriber balance"
        'Channel will send msg as "success 2344 t12345 3345 20"
        '        Failed   :   "failure serial no message(returned by operator)"

        '        "failure 2324 memfull"
        '        Server Down : "serverdown serial no"

        '        "serverdown 2134"
        '       Low Balance  "lowbalance serial no"
        '           "lowbalance 2134"
        Dim decodedmsg As Object = ""
        Try

            Dim frmchckdic As New frmFunction
            ' The whole reply is looked up under the key "videocon", and no tokens are parsed
            ' here.
            decodedmsg += frmchckdic.ChckDictionary("videocon", msg)

        Catch ex As Exception

        End Try

        Return decodedmsg

    End Function
End Class
Class UninorGSMMsgDecoder
    Implements MessageDecoder
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status


        Dim decodedmsg As Object = ""
        Try
            ' The checks run in order, so a reply containing both "successful" and "balance" is
            ' decoded as a success.
            If msg.Contains("successful") = True Then
                decodedmsg = "success"
                ' RemoveEmptyEntries is not used here, so each ", " or ". " pair yields an empty
                ' token. For example, "Rs. 10" splits into "Rs", "", "10", and the fixed indices
                ' below count those empty tokens.
                Dim parts() As String = msg.Split(New [Char]() {" "c, ","c, "."c})

                ' Tokens are appended in the order 7, 3, 14, 18, not in the order they appear in
                ' the reply.
                decodedmsg += " " & parts(7)
                decodedmsg += " " & parts(3)
                decodedmsg += " " & parts(14)
                decodedmsg += " " & parts(18)
            ElseIf msg.Contains("Recharge Success") = True Then
                decodedmsg = "success"
                ' Here empty tokens are dropped and the colon also splits, so the indices count
                ' only non-empty pieces. Commas are not delimiters in this branch, so fields 5 and
                ' 11 have them stripped, e.g. "1,000" becomes "1000".
                Dim parts() As String = msg.Split(New [Char]() {" "c, "."c, ":"c}, StringSplitOptions.RemoveEmptyEntries)
                decodedmsg += " " & parts(8)
                decodedmsg += " " & parts(5).Replace(",", "")
                decodedmsg += " " & parts(11).Replace(",", "")
                decodedmsg += " " & parts(23)
            ElseIf msg.Contains("balance") = True Then
                decodedmsg = "balance"
                Dim parts() As String = msg.Split(New [Char]() {" "c})
                ' The last character of token 9 is dropped and its commas removed, e.g. "1,250."
                ' becomes "1250". If token 9 is empty, Substring throws and the result is just
                ' "balance".
                decodedmsg += " " & parts(9).Substring(0, parts(9).Length - 1).Replace(",", "")
            Else
                Dim frmchckdic As New frmFunction
                decodedmsg += frmchckdic.ChckDictionary("uninor", msg)


            End If
        Catch ex As Exception

        End Try

        Return decodedmsg

    End Function
End Class
Class MtnlGSMMsgDecoder
    Implements MessageDecoder
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim decodedmsg As Object = ""
        Try
            If msg.Contains("made") = True Then
                decodedmsg = "success"
                Dim parts() As String = msg.Split(New [Char]() {" "c, ","c, "."c})

                decodedmsg += " " & parts(9)
                decodedmsg += " " & parts(3)
                decodedmsg += " " & parts(21)
                ' Only three fields are taken, and a trailing space is appended where other
                ' decoders put a fourth field.
                decodedmsg += " "

            ElseIf msg.Contains("balance") = True Then
                decodedmsg = "balance"
                Dim parts() As String = msg.Split(New [Char]() {" "c, "."c})
                decodedmsg += " " & parts(6)
            Else
                Dim frmchckdic As New frmFunction
                decodedmsg += frmchckdic.ChckDictionary("mtnl", msg)


            End If
        Catch ex As Exception

        End Try

        Return decodedmsg
    End Function
End Class
Class MTSCDMAMsgDecoder
    Implements MessageDecoder
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim decodedmsg As Object = ""
        Try
            If msg.Contains("successful") = True Then
                decodedmsg = "success"
                Dim parts() As String = msg.Split(New [Char]() {" "c, "."c})

                ' The first character of token 6 is skipped and the next ten are kept. A token
                ' shorter than eleven characters throws, leaving a partial result.
                decodedmsg += " " & parts(6).Substring(1, 10)
                decodedmsg += " " & parts(3)
                decodedmsg += " " & parts(11).Replace(",", "")
                ' Periods split the reply but colons do not, so this token arrives with its
                ' "TransID:" prefix, and only the prefix is removed.
                decodedmsg += " " & parts(14).Replace("TransID:", "")

            ElseIf msg.Contains("balance") = True Then
                decodedmsg = "balance"
                Dim parts() As String = msg.Split(New [Char]() {" "c})
                decodedmsg += " " & parts(8).Replace(",", "")
            Else
                Dim frmchckdic As New frmFunction
                decodedmsg += frmchckdic.ChckDictionary("mts", msg)

            End If
        Catch ex As Exception

        End Try

        Return decodedmsg
    End Function
End Class

Class LoopGSMMsgDecoder
    Implements MessageDecoder

    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status

        Dim decodedmsg As Object = ""
        Try
            If msg.Contains("recharged successfully") = True Then
                decodedmsg = "success"
                Dim parts() As String = msg.Split(New [Char]() {" "c, ","c, "."c})
                ' The first two characters of token 1 are skipped and the next ten are kept, so a
                ' token shorter than twelve characters throws.
                decodedmsg += " " & parts(1).Substring(2, 10)
                decodedmsg += " " & parts(8)
                decodedmsg += " " & parts(13)
                decodedmsg += " " & parts(18)
            ElseIf msg.Contains("balance") = True Then
                decodedmsg = "balance"
                ' The double quote also acts as a delimiter, so a quoted value becomes a token of
                ' its own without its quotes.
                Dim parts() As String = msg.Split(New [Char]() {" "c, """"c})
                decodedmsg += " " & parts(7)
            End If
        Catch ex As Exception

        End Try
        Return decodedmsg
    End Function
End Class
Class BsnlGSMMsgDecoder
    Implements MessageDecoder
    Public Function Status(ByVal msg As String) As Object Implements MessageDecoder.Status
        Dim decodedmsg As Object = ""
        Try
            Dim frmchckdic As New frmFunction
            decodedmsg += frmchckdic.ChckDictionary("bsnl", msg)

        Catch ex As Exception

        End Try
        Return decodedmsg

    End Function
End Class
