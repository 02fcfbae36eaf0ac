' Runs an external java program as a child process and turns its standard output into state shared
' with the rest of the program. The constructor starts the child and records its process id in
' slot 0 of GetFbIdsOut. ReadMessage then loops while FbConnectIn is set, pausing 200 ms after
' each pass: a login line sets FbIn, a message line is queued in ArrayListRequestQueueInFb as
' "text||sender", a logout line drops the process references, and login errors go to the status
' label and to the front of FbLog.
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets

Public Class FbRead

    Private readerStdOut As StreamReader
    Private output As String
    Private a(25) As String
    Private messtr As String

    ''' <summary>
    ''' The argument string becomes the child's whole command line unchanged; stdout and stdin are
    ''' redirected so that ReadMessage and FbWrite can talk to the child.
    ''' </summary>
    Public Sub New(ByVal s As String)
        
        ObjRunStartInfoInFb.FileName = "java"
        ObjRunStartInfoInFb.UseShellExecute = False
        ObjRunStartInfoInFb.CreateNoWindow = True
        ObjRunStartInfoInFb.Arguments = s
        ObjRunStartInfoInFb.RedirectStandardOutput = True
        ObjRunStartInfoInFb.RedirectStandardInput = True
        ObjRunProcessInFb.EnableRaisingEvents = True
        ObjRunProcessInFb.StartInfo = ObjRunStartInfoInFb
        ObjRunProcessInFb.Start()
        GetFbIdsOut(0) = ObjRunProcessInFb.Id
        Thread.Sleep(100)
    End Sub


    Public Sub ReadMessage()
        ' Runs until FbConnectIn is cleared, either by a logout line or the end of the child's
        ' output below, or by FbWrite on exit.
        While (FbConnectIn)
            Try
                readerStdOut = ObjRunProcessInFb.StandardOutput
                Application.DoEvents()
                ' Blocks until the child prints a line. At end of stream (the child has ended)
                ' this returns Nothing, which ends the loop as a logout line does.
                output = readerStdOut.ReadLine()
                If output Is Nothing Then FbConnectIn = False
                ' In Visual Basic a Nothing string compares equal to "", so an end-of-stream line
                ' skips every branch below.
                If Not (output = "") And Not (output = "message sent") Then
                    If output.Contains("login successfully") Then
                        FbIn = True
                    Else
                        If output.Contains("message") Then
                            Dim text As String = ""
                            Dim ic As Integer = 0
                            a = output.Split(":")
                            ' The sender runs from index 2 of the second colon part up to
                            ' "message": for "xxbob message", IndexOf gives 6 and Substring(2, 4)
                            ' yields "bob " before trimming.
                            messtr = a(1).Substring(2, (a(1).IndexOf("message") - 2))
                            ' More than three parts means the body itself held colons; parts from
                            ' the third on are rejoined with spaces, so "12" and "30" become "12
                            ' 30".
                            If a.Length > 3 Then
                                For Each b As String In a
                                    ic = ic + 1
                                    If ic > 2 Then
                                        text = text & " " & b
                                    End If
                                Next
                                ArrayListRequestQueueInFb.Add((text.Trim & "||" & messtr.Trim))
                            Else
                                ArrayListRequestQueueInFb.Add((a(2).Trim & "||" & messtr.Trim))
                            End If
                        Else
                            If output.Contains("logout") Then
                                ObjRunProcessInFb = Nothing
                                ObjRunStartInfoInFb = Nothing
                                FbConnectIn = False
                            Else
                                If output.Contains("failed") Or output.Contains("not-authorized") Then
                                    MainForm.lblStatusFbIn.Text = "Loggin Failed"
                                    FbLog = FbLog.Insert(0, "Error In Loggin Incoming Fb : " & output & vbCrLf)
                                End If
                            End If
                        End If
                    End If
                End If
                Thread.Sleep(200)
            Catch ex As Exception
                FbLog = FbLog.Insert(0, "Error In Incoming fb Read " & ex.Message & vbCrLf)
            End Try
        End While
    End Sub
End Class
