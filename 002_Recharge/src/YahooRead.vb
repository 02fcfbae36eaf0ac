Imports System.IO
Imports System.Threading

Public Class YahooRead
    Dim readerStdOut As StreamReader
    Dim output As String
    Dim a(25) As String
    Dim messtr As String

    ''' <summary>
    ''' Starts java with s as its arguments and redirects the process's standard input and output.
    ''' The process id is stored in GetYahooIdsOut(0).
    ''' </summary>
    Public Sub New(ByVal s As String)

        ObjRunStartInfoIn.FileName = "java"
        ObjRunStartInfoIn.UseShellExecute = False
        ObjRunStartInfoIn.CreateNoWindow = True
        ObjRunStartInfoIn.Arguments = s
        ObjRunStartInfoIn.RedirectStandardOutput = True
        ObjRunStartInfoIn.RedirectStandardInput = True

        ObjRunProcessIn.EnableRaisingEvents = True
        ObjRunProcessIn.StartInfo = ObjRunStartInfoIn
        ObjRunProcessIn.Start()

        GetYahooIdsOut(0) = ObjRunProcessIn.Id

        Thread.Sleep(100)

    End Sub

    ''' <summary>
    ''' Runs until YahooConnectIn is cleared. ReadLine blocks until the client writes a line.
    ''' </summary>
    Public Sub ReadMessage()
        Do While YahooConnectIn
            Try
                readerStdOut = ObjRunProcessIn.StandardOutput
                Application.DoEvents()
                output = readerStdOut.ReadLine
                ' At end of stream (the client has ended) ReadLine returns Nothing, which ends the
                ' loop as a Logout line does.
                If output Is Nothing Then YahooConnectIn = False
                If output <> "" Then
                    If output.Contains("Connected") = True Then
                        YahooIn = True
                    ElseIf output.Contains("message") = True Then
                        ' The third space-separated token is taken as the sender. Its first
                        ' occurrence is removed from the text after the first nine characters, and
                        ' the rest is queued as "sender||text".
                        a = output.Split(" "c)
                        messtr = output.Substring(9)
                        messtr = Trim(messtr.Remove(messtr.IndexOf(a(2)), a(2).Length))
                        ArrayListRequestQueueIn.Add(a(2) & "||" & messtr)
                    ElseIf output.Contains("Logout") = True Then
                        ' Clearing the flag ends the loop once the pause below finishes.
                        ObjRunProcessIn = Nothing
                        ObjRunStartInfoIn = Nothing
                        YahooConnectIn = False
                    ElseIf output.Contains("Login Failed") Or output.Contains("not-authorized") Or output.Contains("Invalid username") Then
                        MainForm.lblStatusYahooIn.Text = "Loggin Failed"
                        YahooLog = YahooLog.Insert(0, "Error In Loggin Incoming Yahoo : " & output & vbNewLine)
                    End If


                End If
                Thread.Sleep(200)
            Catch ex As Exception
                ' Errors are added to the front of YahooLog, and reading continues.
                YahooLog = YahooLog.Insert(0, "Error In Incoming Yahoo Read " & ex.Message & vbNewLine)
            End Try
        Loop
    End Sub

End Class
