' Two polling writers pass commands from shared Recharge state to the standard input of a running
' child process: YahooWrite serves the single incoming connection, YahooWriteOut serves the
' outgoing connection at one index. Each wakes every 500 ms, and when its Sent flag is set it
' writes a "logout", "EXIT" or "send id message" line and then clears the flag. An "exit" message
' also drops the shared process references and clears the connect flag, which ends its own loop.
Imports System.IO

Public Class YahooWrite
    Dim WriterStdIn As StreamWriter

    Public Sub WriteMessage()

        ' The loop runs until YahooConnectIn turns False, which the exit branch below does itself.
        Do Until Recharge.YahooConnectIn = False
            Try
                If Recharge.Sent = True Then
                    ' The writer is fetched again on each pass because the exit branch sets
                    ' ObjRunProcessIn to Nothing.
                    WriterStdIn = Recharge.ObjRunProcessIn.StandardInput
                    If Recharge.WMessage = "Loggout" Then
                        WriterStdIn.WriteLine("logout " & Recharge.WId & " " & Recharge.WMessage)
                    ElseIf Recharge.WMessage = "exit" Then
                        ' After EXIT every shared reference for the incoming connection is
                        ' dropped, so it must be rebuilt before a new session.
                        WriterStdIn.WriteLine("EXIT")
                        Recharge.WMessage = ""
                        Recharge.Sent = False
                        Recharge.YahooButtons = False
                        Recharge.ObjYahooRead = Nothing
                        Recharge.thr_YahooRead = Nothing
                        Recharge.ObjYahooWrite = Nothing
                        Recharge.thr_YahooWrite = Nothing
                        Recharge.ObjRunProcessIn = Nothing
                        Recharge.ObjRunStartInfoIn = Nothing
                        Recharge.YahooConnectIn = False
                    Else
                        WriterStdIn.WriteLine("send " & Recharge.WId & " " & Recharge.WMessage)
                    End If
                    ' Only the flag is reset here; WId and WMessage keep their values until the
                    ' caller overwrites them.
                    Recharge.Sent = False
                End If
            Catch ex As Exception
                ' Errors are put at the front of the log so the newest shows first, and polling
                ' carries on.
                Recharge.YahooLog = Recharge.YahooLog.Insert(0, "Error In Incoming Yahoo Write " & ex.Message & vbNewLine)
            End Try
            Threading.Thread.Sleep(500)
        Loop

    End Sub
End Class
Public Class YahooWriteOut

    Dim WriterStdIn As StreamWriter
    Dim i As Integer

    ''' <summary>
    ''' Index picks which slot of the Recharge per-connection arrays this writer uses.
    ''' </summary>
    Public Sub New(ByVal Index As Integer)
        i = Index
    End Sub

    Public Sub WriteMessage()

        Do Until Recharge.YahooConnect(i) = False
            Try
                If Recharge.SentOut(i) = True Then
                    WriterStdIn = Recharge.ObjRunProcessOut(i).StandardInput
                    If Recharge.WMessageOut(i) = "Loggout" Then
                        WriterStdIn.WriteLine("logout " & Recharge.WIdOut(i) & " " & Recharge.WMessageOut(i))
                        ' Each branch clears SentOut, WIdOut and WMessageOut, so no command is
                        ' sent twice.
                        Recharge.SentOut(i) = False
                        Recharge.WIdOut(i) = ""
                        Recharge.WMessageOut(i) = ""
                    ElseIf Recharge.WMessageOut(i) = "exit" Then
                        WriterStdIn.WriteLine("EXIT")
                        Recharge.SentOut(i) = False
                        Recharge.WIdOut(i) = ""
                        Recharge.WMessageOut(i) = ""
                        Recharge.ObjRunProcessOut(i) = Nothing
                        Recharge.ObjRunStartInfo(i) = Nothing
                        ' Clearing YahooConnect(i) ends this loop and also the ReadMessage loop
                        ' for the same index.
                        Recharge.YahooConnect(i) = False
                    Else
                        WriterStdIn.WriteLine("send " & Recharge.WIdOut(i) & " " & Recharge.WMessageOut(i))
                        Recharge.SentOut(i) = False
                        Recharge.WIdOut(i) = ""
                        Recharge.WMessageOut(i) = ""
                    End If
                End If
            Catch ex As Exception
                Recharge.txtlog(i) = Recharge.txtlog(i).Insert(0, "Error In OutGoing Yahoo WriteOut " & ex.Message & vbCrLf)
            End Try
            Threading.Thread.Sleep(500)
        Loop

    End Sub
End Class
