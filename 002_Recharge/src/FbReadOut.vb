' Runs one external java client for each index i and turns its standard output into the i-th slot
' of shared arrays. The constructor builds the command line from FbJarPath, the user name and the
' password, starts the child and records its id in GetFbIdsOut(i). ReadMessage loops while
' FbConnect(i) is set, pausing 200 ms after each pass: login lines set FbOut(i) and
' FbButtonsOut(i), message lines are queued in ArrayListRequestQueueOutFb(i) as "text||sender",
' logout lines drop the process references, and errors go to FbSignIn(i) and txtlog(i).
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets

Public Class FbReadOut

    Private readerStdOut As StreamReader
    Private output As String
    Private a(25) As String
    Private messtr As String
    Private i As Integer

    Public Sub New(ByVal UserName As String, ByVal Password As String, ByVal Index As Integer)

        i = Index
        ' The parts are joined with single spaces, so a value containing a space reaches the child
        ' as more than one argument.
        Dim param As String = FbJarPath & " " & UserName & " " & Password

        ObjRunStartInfoFb(i).FileName = "java"
        ObjRunStartInfoFb(i).UseShellExecute = False
        ObjRunStartInfoFb(i).CreateNoWindow = True
        ObjRunStartInfoFb(i).Arguments = param
        ObjRunStartInfoFb(i).RedirectStandardOutput = True
        ObjRunStartInfoFb(i).RedirectStandardInput = True
        ObjRunProcessOutFb(i).EnableRaisingEvents = True
        ObjRunProcessOutFb(i).StartInfo = ObjRunStartInfoFb(i)
        ObjRunProcessOutFb(i).Start()
        GetFbIdsOut(i) = ObjRunProcessOutFb(i).Id
        Thread.Sleep(100)
    End Sub


    Public Sub ReadMessage()
        ' Runs until FbConnect(i) is cleared, either by a logout line or the end of the child's
        ' output below, or by FbWriteOut on exit.
        While (FbConnect(i))
            Try
                readerStdOut = ObjRunProcessOutFb(i).StandardOutput
                Application.DoEvents()
                ' Blocks until the child prints a line. Nothing at end of stream (the child has
                ' ended) ends the loop as a logout line does.
                output = readerStdOut.ReadLine()
                If output Is Nothing Then FbConnect(i) = False
                ' A Nothing line compares equal to "" in Visual Basic, so end of stream falls
                ' through every branch.
                If Not (output = "") And Not (output = "message sent") Then
                    If output.Contains("login successfully") Then
                        FbOut(i) = True
                        FbButtonsOut(i) = True
                    Else
                        If output.Contains("message") Then
                            Dim text As String = ""
                            Dim ic As Integer = 0
                            a = output.Split(":")
                            ' The sender runs from index 2 of the second colon part up to
                            ' "message"; if that part lacks "message", IndexOf gives -1, the
                            ' length becomes -3, and the exception is logged to txtlog(i).
                            messtr = a(1).Substring(2, (a(1).IndexOf("message") - 2))
                            If a.Length > 3 Then
                                For Each b As String In a
                                    ic = ic + 1
                                    If ic > 2 Then
                                        text = text & " " & b
                                    End If
                                Next
                                ArrayListRequestQueueOutFb(i).Add((text.Trim & "||" & messtr.Trim))
                            Else
                                ' With exactly three parts the third is the body; with two parts
                                ' a(2) throws and the line is only logged.
                                ArrayListRequestQueueOutFb(i).Add((a(2).Trim & "||" & messtr.Trim))
                            End If
                        Else
                            If output.Contains("logout") Then
                                ObjRunProcessOutFb(i) = Nothing
                                ObjRunStartInfoFb(i) = Nothing
                                FbConnect(i) = False
                            Else
                                If output.Contains("failed") Or output.Contains("not-authorized") Then
                                    FbSignIn(i) = "Loggin Failed"
                                    txtlog(i) = txtlog(i).Insert(0, "Error In Loggin OutGoing Fb : " & output & vbCrLf)
                                End If
                            End If
                        End If
                    End If
                End If
                Thread.Sleep(200)
            Catch ex As Exception
                txtlog(i) = txtlog(i).Insert(0, "Error In OutGoing Fb ReadOut " & ex.Message & vbCrLf)
            End Try
        End While
    End Sub
End Class
