' Runs the same kind of worker loop as the Fb channel, but for
' MainModule.ArrayListRequestQueueOut(i) while MainModule.YahooConnect(i) stays true. A message
' wrapped in "<font" markup has its inner text extracted and its <b> and <i> tags removed. Plain
' messages are logged as they are and are also copied into the shared YahooLog. On every path the
' message is prepended to txtlog(i) and inserted into the received table. The row is then removed
' and the thread sleeps one second before the next row.
Option Explicit On

Imports System.Data.OleDb
Imports System.Threading
Imports agsXMPP

Public Class ProcessQueueOutYahoo
    Private i As Integer
    Public Sub New(ByVal Index As Integer)
        i = Index
    End Sub
    Public Sub ProcessQueueOut()

        Do While MainModule.YahooConnect(i) = True
            Try
                Dim buddy As String
                If MainModule.YahooSignIn(i) = "LoggIn" Then
                    MainModule.YahooOutQueueThreadManage(i) = "True"
                End If
                If MainModule.ArrayListRequestQueueOut(i).Count <> 0 Then
                    Dim row As String = ""
                    While MainModule.ArrayListRequestQueueOut(i).Count <> 0
                        row = MainModule.ArrayListRequestQueueOut(i).Item(0)
                        Dim s() As String = row.Split(New [Char]() {"|"c})
                        ' The fields are in a different order from the Fb rows: the sender is
                        ' field 0 and the message is field 2.
                        buddy = s(0)

                        Dim Imsg As String = s(2)
                        ' Only the first "<font" is used, and any text before it is discarded.
                        If Imsg.Contains("<font") = True Then
                            Dim sindex As Integer = Imsg.IndexOf("<font")
                            ' If no ">" follows, IndexOf returns -1 and the increment below turns
                            ' it into 0, so extraction starts at the beginning of the message.
                            Dim startingcharindex As Integer = Imsg.IndexOf(">", sindex)
                            Dim endingcharindex As Integer = Imsg.IndexOf("</font>", sindex)
                            startingcharindex = startingcharindex + 1

                            Dim length As Integer
                            ' When there is no closing "</font>", everything after the tag's ">"
                            ' is kept.
                            If endingcharindex = -1 Then

                                Dim msg As String = Imsg.Substring(startingcharindex)
                                ' Only <b> and <i> tags are removed; any other nested markup
                                ' passes through to the log and the database.
                                Dim msg1 As String = msg.Replace("<b>", "").Replace("</b>", "").Replace("<i>", "").Replace("</i>", "")

                                Try
                                    If MainModule.YahooConnect(i) = True Then
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message From: " & buddy & " " & DateTime.Now & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message: " & MainModule.Rep(msg1) & " " & DateTime.Now & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                        Dim NewID As Integer = MainModule.FindNextNo("received")
                                        ' The id, timestamp and channel name are concatenated into
                                        ' the SQL, while the sender and the cleaned message are
                                        ' bound as positional parameters.
                                        Dim cmd As New OleDbCommand("insert into received values(" & NewID & ",?,?,'" & Now & "','Channel" & i & "',False)", MainModule.con)
                                        cmd.Parameters.AddWithValue("?", buddy)
                                        cmd.Parameters.AddWithValue("?", MainModule.Rep(msg1.Replace("'", "")))
                                        cmd.ExecuteNonQuery()

                                    End If
                                Catch ex As Exception
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Error in Receiving Yahoo Message: " & ex.Message & ex.StackTrace & Now & ControlChars.CrLf)
                                End Try

                                ' The row is removed whether or not the insert succeeded, so a
                                ' failed message is not retried.
                                MainModule.ArrayListRequestQueueOut(i).Remove(row)
                                Thread.Sleep(1000)

                            Else

                                ' For "<font color=red>hi <b>you</b></font>", the start is 16 and
                                ' the end is 29, so the length is 13. That gives "hi <b>you</b>",
                                ' and the cleaned text is "hi you".
                                length = endingcharindex - startingcharindex
                                Dim msg As String = Imsg.Substring(startingcharindex, length)
                                Dim msg1 As String = msg.Replace("<b>", "").Replace("</b>", "").Replace("<i>", "").Replace("</i>", "")

                                Try
                                    If MainModule.YahooConnect(i) = True Then
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message From: " & buddy & " " & DateTime.Now & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message: " & MainModule.Rep(msg1) & " " & DateTime.Now & ControlChars.CrLf)
                                        MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                        Dim NewID As Integer = MainModule.FindNextNo("received")
                                        Dim cmd As New OleDbCommand("insert into received values(" & NewID & ",?,?,'" & Now & "','Channel" & i & "',False)", MainModule.con)
                                        cmd.Parameters.AddWithValue("?", buddy)
                                        cmd.Parameters.AddWithValue("?", MainModule.Rep(msg1.Replace("'", "")))
                                        cmd.ExecuteNonQuery()

                                    End If
                                Catch ex As Exception
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Error in Receiving Yahoo Message: " & ex.Message & ex.StackTrace & Now & ControlChars.CrLf)
                                End Try

                                MainModule.ArrayListRequestQueueOut(i).Remove(row)
                                Thread.Sleep(1000)

                            End If
                        Else
                            ' Only plain messages are written to YahooLog; the font branches write
                            ' only to txtlog(i).
                            MainModule.YahooLog = MainModule.YahooLog.Insert(0, " ===================================================================" & ControlChars.CrLf)
                            MainModule.YahooLog = MainModule.YahooLog.Insert(0, " Message from  YahooId: " & buddy & " Message :" & Imsg & ControlChars.CrLf)
                            Try
                                If MainModule.YahooConnect(i) = True Then
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message From: " & buddy & " " & DateTime.Now & ControlChars.CrLf)
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message: " & MainModule.Rep(Imsg) & " " & DateTime.Now & ControlChars.CrLf)
                                    MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                    Dim NewID As Integer = MainModule.FindNextNo("received")
                                    Dim cmd As New OleDbCommand("insert into received values(" & NewID & ",?,?,'" & Now & "','Channel" & i & "',False)", MainModule.con)
                                    cmd.Parameters.AddWithValue("?", buddy)
                                    cmd.Parameters.AddWithValue("?", MainModule.Rep(Imsg.Replace("'", "")))
                                    cmd.ExecuteNonQuery()

                                End If
                            Catch ex As Exception
                                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Error in Receiving Yahoo Message: " & ex.Message & ex.StackTrace & Now & ControlChars.CrLf)
                            End Try

                            MainModule.ArrayListRequestQueueOut(i).Remove(row)
                            Thread.Sleep(1000)

                        End If
                    End While


                Else
                    Thread.Sleep(1000)
                End If
                Thread.Sleep(1000)
            Catch ex As Exception
                ' Any other error discards the head row, so a row that always throws is not
                ' retried on every pass.
                MainModule.ArrayListRequestQueueOut(i).RemoveAt(0)
                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, " Error in YahooOut: " & ex.Message & ex.StackTrace & ControlChars.CrLf)
            End Try
        Loop
    End Sub
End Class
