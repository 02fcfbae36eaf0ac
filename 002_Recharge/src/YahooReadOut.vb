' Starts a Java child process for one outgoing connection and turns its output lines into shared
' state in Recharge. The constructor fills in the existing start info for index i, redirects
' standard input and output, and starts the process. ReadMessage is then run as a loop that reads
' one line at a time. It sets the connected flags, queues incoming messages as "sender||text", or
' records a failed login. A Logout line or the end of the stream clears YahooConnect(i), which
' stops both this reader and the matching YahooWriteOut.
Imports System.IO
Imports System.Threading
Imports System.Text.RegularExpressions

Public Class YahooReadOut
    Dim readerStdOut As StreamReader
    Dim output As String
    Dim a(25) As String
    Dim messtr As String

    Dim i As Integer

    ''' <summary>
    ''' ObjRunStartInfo(i) and ObjRunProcessOut(i) must already exist. Redirection requires
    ''' UseShellExecute to be False.
    ''' </summary>
    Public Sub New(ByVal UserName As String, ByVal Password As String, ByVal Index As Integer)
        i = Index
        ' The arguments are the jar path, then the quoted user name and password.
        Dim cmdstr As String = jarpath & " " & QuoteArg(UserName) & " " & QuoteArg(Password)
        ObjRunStartInfo(i).FileName = "java"
        ObjRunStartInfo(i).UseShellExecute = False
        ObjRunStartInfo(i).CreateNoWindow = True
        ObjRunStartInfo(i).Arguments = cmdstr
        ObjRunStartInfo(i).RedirectStandardOutput = True
        ObjRunStartInfo(i).RedirectStandardInput = True
        ObjRunProcessOut(i).EnableRaisingEvents = True
        ObjRunProcessOut(i).StartInfo = ObjRunStartInfo(i)
        ObjRunProcessOut(i).Start()
        ' The process id is kept in Recharge for later use.
        Recharge.GetYahooIdsOut(i) = ObjRunProcessOut(i).Id
        Threading.Thread.Sleep(100)
    End Sub

    Private Shared Function QuoteArg(ByVal value As String) As String
        If value Is Nothing Then value = ""
        ' A quote is escaped and any backslashes before it are doubled, so a"b becomes a\"b and
        ' a\"b becomes a\\\"b.
        value = Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so they cannot escape the closing quote: ab\ becomes
        ' "ab\\".
        value = Regex.Replace(value, "(\\+)$", "$1$1")
        Return """" & value & """"
    End Function

    Public Sub ReadMessage()

        Do Until Recharge.YahooConnect(i) = False
            Try
                readerStdOut = ObjRunProcessOut(i).StandardOutput
                Application.DoEvents()
                ' Blocks until a line arrives. Nothing at end of stream (the child has ended) ends
                ' the loop as a Logout line does.
                output = readerStdOut.ReadLine()
                ' At end of stream output is Nothing, and VB treats Nothing as equal to "", so the
                ' checks below are skipped.
                If output Is Nothing Then Recharge.YahooConnect(i) = False
                If output <> "" Then
                    ' "Connected" is tested first, so a line that also contains "message" counts
                    ' only as a connect.
                    If output.Contains("Connected") Then
                        Recharge.YahooOut(i) = True
                        Recharge.YahooButtonsOut(i) = True
                    ElseIf output.Contains("message") Then
                        a = output.Split(" ")
                        ' For "message x bob hi", a(2) is "bob", Substring(9) gives " bob hi", and
                        ' removing "bob" and trimming gives "hi". The queued entry is "bob||hi".
                        messtr = output.Substring(9)
                        messtr = Trim(messtr.Remove(messtr.IndexOf(a(2)), a(2).Length))
                        Recharge.ArrayListRequestQueueOut(i).Add(a(2) & "||" & messtr)
                    ElseIf output.Contains("Logout") Then
                        Recharge.ObjRunProcessOut(i) = Nothing
                        Recharge.ObjRunStartInfo(i) = Nothing
                        Recharge.YahooConnect(i) = False
                    ElseIf output.Contains("Login Failed") Or output.Contains("not-authorized") Or output.Contains("Invalid username") Then
                        Recharge.YahooSignIn(i) = "Loggin Failed"
                        Recharge.txtlog(i) = Recharge.txtlog(i).Insert(0, "Error In Loggin OutGoing Yahoo : " & output & vbCrLf)
                    End If
                End If
                Threading.Thread.Sleep(200)
            Catch ex As Exception
                Recharge.txtlog(i) = Recharge.txtlog(i).Insert(0, "Error In OutGoing Yahoo ReadOut " & ex.Message & vbCrLf)
            End Try
        Loop

    End Sub

End Class
