' Polls every 500 ms while FbConnectIn is set. When another thread raises SentFb, it writes one
' command built from WIdFb and WMessageFb to the child started by FbRead, then lowers SentFb. The
' text "exit" instead ends both loops, sends EXIT and drops the shared reader, writer, thread and
' process references.
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets

Public Class FbWrite

    Private WriterStdIn As StreamWriter

    Public Sub WriteMessage()
        While (FbConnectIn)
            Try
                If SentFb = True Then
                    WriterStdIn = ObjRunProcessInFb.StandardInput
                    If (WMessageFb = "Loggout") Then
                        WriterStdIn.WriteLine("logout " & WIdFb & " " & WMessageFb)
                    Else
                        If (WMessageFb = "exit") Then
                            FbConnectIn = False
                            FbButtons = False
                            WriterStdIn.WriteLine("EXIT")
                            ObjFbRead = Nothing
                            thr_FbRead = Nothing
                            ObjFbWrite = Nothing
                            thr_FbWrite = Nothing
                            ObjRunProcessInFb = Nothing
                            ObjRunStartInfoInFb = Nothing
                        Else
                            WriterStdIn.WriteLine("send " & WIdFb & " " & WMessageFb)
                        End If
                    End If
                    ' Clearing SentFb is the handshake that lets the caller queue the next
                    ' command; WIdFb and WMessageFb keep their values.
                    SentFb = False
                End If
            Catch ex As Exception
                FbLog = FbLog.Insert(0, "Error In Incoming fb Write " & ex.Message & vbCrLf)
            End Try
            Thread.Sleep(500)
        End While
    End Sub
End Class
