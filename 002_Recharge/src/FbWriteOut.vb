' Per-index counterpart of FbWrite: every 500 ms while FbConnect(i) is set, it checks SentOutFb(i)
' and writes a logout, EXIT or send line to the i-th child's standard input. After each command it
' clears SentOutFb(i), WIdOutFb(i) and WMessageOutFb(i), so the next command starts empty.
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets

Public Class FbWriteOut

    Private WriterStdIn As StreamWriter
    Private i As Integer

    ''' <summary>
    ''' Index selects the slot of every shared array this writer uses, and it must match the
    ''' FbReadOut that started the child.
    ''' </summary>
    Public Sub New(ByVal Index As Integer)
        i = Index
    End Sub


    Public Sub WriteMessage()
        While (FbConnect(i))
            Try
                If SentOutFb(i) = True Then
                    WriterStdIn = ObjRunProcessOutFb(i).StandardInput
                    If (WMessageOutFb(i) = "Loggout") Then
                        WriterStdIn.WriteLine("logout " & WIdOutFb(i) & " " & WMessageOutFb(i))
                        SentOutFb(i) = False
                        WIdOutFb(i) = ""
                        WMessageOutFb(i) = ""
                    Else
                        ' Exit writes EXIT before dropping the process, then clears FbConnect(i),
                        ' which also ends the matching FbReadOut loop on its next check.
                        If (WMessageOutFb(i) = "exit") Then
                            WriterStdIn.WriteLine("EXIT")
                            SentOutFb(i) = False
                            WIdOutFb(i) = ""
                            WMessageOutFb(i) = ""
                            ObjRunProcessOutFb(i) = Nothing
                            ObjRunStartInfoFb(i) = Nothing
                            FbConnect(i) = False
                        Else
                            WriterStdIn.WriteLine("send " & WIdOutFb(i) & " " & WMessageOutFb(i))
                            SentOutFb(i) = False
                            WIdOutFb(i) = ""
                            WMessageOutFb(i) = ""
                        End If
                    End If
                End If
            Catch ex As Exception
                txtlog(i) = txtlog(i).Insert(0, "Error In OutGoing Fb WriteOut " & ex.Message & vbCrLf)
            End Try
            Thread.Sleep(500)
        End While
    End Sub
End Class
