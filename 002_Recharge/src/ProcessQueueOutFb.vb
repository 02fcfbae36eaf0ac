' Runs a worker loop for channel index i that drains that channel's entry in
' MainModule.ArrayListRequestQueueOutFb for as long as MainModule.FbConnect(i) stays true. Each
' message is written to the channel's text log and inserted into the received table. Each queued
' row is pipe-delimited, with the message in field 0 and a sender address containing "@" in field
' 2. All state is shared through MainModule arrays indexed by i, so the index passed to New
' selects which channel's queue, flags and log this worker touches.
Option Explicit On

Imports System.Data.OleDb
Imports System.Threading
Imports agsXMPP

Public Class ProcessQueueOutFb
    Private i As Integer
    Public Sub New(ByVal Index As Integer)
        i = Index
    End Sub
    Public Sub ProcessQueueOut()
        Do While MainModule.FbConnect(i) = True
            Try
                Dim buddy As String
                If MainModule.FbSignIn(i) = "LoggIn" Then
                    MainModule.FbOutQueueThreadManage(i) = "True"
                End If
                If MainModule.ArrayListRequestQueueOutFb(i).Count <> 0 Then
                    Dim row As String = ""
                    While MainModule.ArrayListRequestQueueOutFb(i).Count <> 0
                        ' The head row is processed first and removed by value only at the end of
                        ' the loop body, which takes out the first equal entry, that is, this same
                        ' row.
                        row = MainModule.ArrayListRequestQueueOutFb(i).Item(0)
                        Dim s() As String = row.Split(New [Char]() {"|"c})

                        ' A sender without "@" makes Substring throw, and the outer handler then
                        ' drops the head row.
                        buddy = s(2).Substring(0, s(2).IndexOf("@"))

                        Dim Imsg As String = s(0)

                        Try
                            If MainModule.FbConnect(i) = True Then
                                ' Each Insert(0) prepends, so the four lines end up ordered
                                ' dashes, Message, From, dashes, with the newest block at the top
                                ' of the log.
                                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message From: " & buddy & " " & DateTime.Now & ControlChars.CrLf)
                                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Message: " & MainModule.Rep(Imsg) & " " & DateTime.Now & ControlChars.CrLf)
                                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & ControlChars.CrLf)
                                Dim NewID As Integer = MainModule.FindNextNo("received")
                                ' The id, timestamp and channel name are concatenated into the
                                ' SQL, while the sender and the message with apostrophes removed
                                ' are bound as positional parameters.
                                Dim cmd As New OleDbCommand("insert into received values(" & NewID & ",?,?,'" & Now & "','Channel" & i & "',False)", MainModule.con)
                                cmd.Parameters.AddWithValue("?", buddy)
                                cmd.Parameters.AddWithValue("?", MainModule.Rep(Imsg.Replace("'", "")))
                                cmd.ExecuteNonQuery()

                            End If
                        Catch ex As Exception
                            ' A failed insert is only logged; the row is still removed below and
                            ' is not retried.
                            MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, "Error in Receiving Fb Message: " & ex.Message & ex.StackTrace & Now & ControlChars.CrLf)
                        End Try

                        MainModule.ArrayListRequestQueueOutFb(i).Remove(row)
                        Thread.Sleep(1000)
                    End While


                Else
                    Thread.Sleep(1000)
                End If
                Thread.Sleep(1000)
            Catch ex As Exception
                ' Any other error discards the head row, so a row that always throws is not
                ' reprocessed on every pass.
                MainModule.ArrayListRequestQueueOutFb(i).RemoveAt(0)
                MainModule.txtlog(i) = MainModule.txtlog(i).Insert(0, " Error in FbOut: " & ex.Message & ex.StackTrace & ControlChars.CrLf)
            End Try
        Loop
    End Sub

End Class
