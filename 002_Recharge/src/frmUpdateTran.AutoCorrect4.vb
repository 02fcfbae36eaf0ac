' Reconciles recharge rows on one channel that timed out and sets them to Success or Failed by
' comparing SIM balances against amounts. AutoCorrect4 counts today's rows for the channel inside
' the FTime to MinTime window, then slides a six-row window backwards through them. A window is
' acted on only when its newest and oldest rows succeeded and the four between timed out. The
' balance drop is checked against the amounts to decide each timeout row, and UpdToSuccess or
' UpdToFailed writes the decision. Both writers share the form's con and com fields and set
' Corrected; a summary is logged per channel at the end.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Threading.Thread
Partial Public Class frmUpdateTran
    Inherits Form

    ''' <summary>
    ''' Walks the channel's rows in six-row windows and settles the four timeout rows of each
    ''' matching window, then always returns True.
    ''' </summary>
    Public Function AutoCorrect4(ByVal chnll As String) As Object
        Dim i As Integer
        Dim UserName() As String
        Dim SuccessCount As Integer = 0
        Dim msg As String
        Dim Autono() As String
        Dim TotalRecord As Integer = 5 ' Number Of Records For Matching..!!
        Dim Service() As String
        Dim MobileNo() As String
        Dim Status() As String
        Dim Amnt() As String
        Dim Balance() As String
        Dim ChnlTot As Integer = 0
        Dim NoCount As Integer = 0
        ' TotalRecord is used as the upper bound, so each array holds six entries (indexes 0 to
        ' 5), matching the top 6 query.
        Autono = New String(TotalRecord) {}
        MobileNo = New String(TotalRecord) {}
        Amnt = New String(TotalRecord) {}
        Status = New String(TotalRecord) {}
        Balance = New String(TotalRecord) {}
        UserName = New String(TotalRecord) {}
        Service = New String(TotalRecord) {}
        ' chnl is a form field; it filters both queries and is passed on to UpdToFailed as the
        ' ChannelId whose balance is refunded.
        chnl = "Channel" & chnll
        ' Counts today's rows for the channel between the JetTime bounds built from FTime and
        ' MinTime; the result sets how many windows are tried.
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel=? and Format (curtime, 'Short Date') ='" & Now().Date & "' and CurTime between #" + JetTime(FTime) + "# and #" + JetTime(MinTime) + "#", con)
        com.Parameters.AddWithValue("@channel", chnl)
        dr = com.ExecuteReader()
        Dim total As Integer
        If (dr.Read) Then
            total = dr("cnt")
        End If
        dr.Close()
        ' Each pass lowers total, moving the six-row window toward older rows. Windows stop being
        ' read once total is 2 or fewer.
        For k As Integer = 0 To total - 1
            ' The For bound is fixed when the loop starts, so later passes do nothing once total
            ' falls to 2. For example, with 5 rows, windows are read at total 5, 4 and 3, and the
            ' last two passes skip.
            If (total > 2) Then

                If (k = 0) Then
                    ' The inner query takes the first total rows by autono, and the outer keeps the
                    ' last six of them, newest first. Index 0 is the newest row and index 5 the
                    ' oldest.
                    com1 = New OleDbCommand("select top 6 * from [Select top " & total & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now().Date & "' and  Channel=? and CurTime between #" + JetTime(FTime) + "# and #" + JetTime(MinTime) + "# order by autono ; ]. as t1 where Channel=? order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top 6 * from [Select top " & total & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now().Date & "'  and  Channel=? and CurTime between #" + JetTime(FTime) + "# and #" + JetTime(MinTime) + "# order by autono ; ]. as t1 where Channel=? order by autono desc", con)
                End If
                com1.Parameters.AddWithValue("@channel", chnl)
                com1.Parameters.AddWithValue("@channel2", chnl)
                dr1 = com1.ExecuteReader()
                Dim j As Integer = 0
                While dr1.Read()
                    ' Columns are read by ordinal position, so the table's column order must match
                    ' these indexes.
                    UserName(j) = dr1.GetValue(20)
                    Service(j) = dr1.GetValue(4)
                    Autono(j) = dr1.GetValue(0)
                    MobileNo(j) = dr1.GetValue(21)
                    Amnt(j) = dr1.GetValue(6)
                    Status(j) = dr1.GetValue(8)
                    Balance(j) = dr1.GetValue(10)
                    j += 1
                End While
                dr1.Close()

                ' Acts only when the newest row (0) and oldest row (5) succeeded and rows 1 to 4
                ' all timed out.
                If (Status(0) = "Success" And Status(5) = "Success" And Status(1) = "Timeout" And Status(2) = "Timeout" And Status(3) = "Timeout" And Status(4) = "Timeout") Then
                    ' Balance(5) is the oldest row's balance and Balance(0) the newest, so
                    ' tempvalue is the total SIM balance drop over the window.
                    Dim tempvalue As Integer = Balance(TotalRecord) - Balance(0)
                    ' balvalue is what the drop would be if all four timeouts had really gone
                    ' through, plus the newest success.
                    Dim balvalue As Integer = Val(Amnt(0)) + Val(Amnt(1)) + Val(Amnt(2)) + Val(Amnt(3)) + Val(Amnt(4))


                    ' ChnlTot counts windows that matched the status pattern, whether or not a
                    ' decision follows.
                    ChnlTot = ChnlTot + 1
                    If (tempvalue = balvalue) Then

                        ' EndBal has four entries; entry i belongs to window row i + 1, one of the
                        ' timeout rows.
                        Dim EndBal(TotalRecord - 2) As String
                        ' Rebuilds each row's after-balance from the oldest forward. Example:
                        ' Balance(5)=1000 and Amnt(4..1)=10,30,20,50 give
                        ' EndBal(3..0)=990,960,940,890, and 890 less Amnt(0)=100 matches
                        ' Balance(0)=790.
                        For i = EndBal.Length - 1 To 0 Step -1
                            If (i = EndBal.Length - 1) Then
                                EndBal(i) = Balance(Balance.Length - 1) - Amnt(i + 1)
                            Else
                                EndBal(i) = EndBal(i + 1) - Amnt(i + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Success?" + vbCrLf + vbCrLf
                        For i = 0 To EndBal.Length - 1
                            msg = msg & Autono(i + 1) & " * " & MobileNo(i + 1) & " * " & Amnt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbCrLf + vbCrLf
                        Next
                        SuccessCount = SuccessCount + 1
                        For i = EndBal.Length - 1 To 0 Step -1

                            UpdToSuccess(EndBal(i), Autono(i + 1))

                        Next
                    ElseIf (Balance(TotalRecord) = Val(Balance(0)) + Val(Amnt(0))) Then
                        Dim EndBal(TotalRecord - 2) As String
                        For i = EndBal.Length - 1 To 0 Step -1
                            If (i = EndBal.Length - 1) Then
                                ' Failed rows take no balance, so every timeout row keeps the
                                ' oldest row's balance.
                                EndBal(i) = Balance(Balance.Length - 1)
                            Else
                                EndBal(i) = EndBal(i + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Failed?" + vbCrLf + vbCrLf
                        For i = 0 To EndBal.Length - 1
                            msg = msg & Autono(i + 1) & " * " & MobileNo(i + 1) & " * " & Amnt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbCrLf + vbCrLf
                        Next
                        SuccessCount = SuccessCount + 1
                        For i = EndBal.Length - 1 To 0 Step -1

                            ' The debit entry with the "Refund" label and a mobile*service*amount
                            ' description is posted before the row is marked Failed.
                            ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", CInt(Amnt(i + 1)), MobileNo(i + 1) & "*" & Service(i + 1) & "*" & Amnt(i + 1), CInt(Autono(i + 1)))
                            UpdToFailed(EndBal(i), Autono(i + 1), Amnt(i + 1), chnl)


                        Next
                    Else
                        ' sum is the part of the balance drop not explained by the newest success.
                        ' Example: Balance(5)=1000, Balance(0)=790, Amnt(0)=100 gives 110 for the
                        ' timeouts.
                        sum = Val(Balance(TotalRecord)) - (Val(Balance(0)) + Val(Amnt(0)))
                        Dim matcher As New TestClass
                        ' GetAns(i) is read below as "S" or "F" for window row i + 1, and a first
                        ' entry of "False" means no decision.
                        GetAns = matcher.MatchValue(Amnt, Amnt.Length - 2, sum)
                        Dim EndBal(GetAns.Length - 1) As String
                        If (GetAns(0) <> "False") Then
                            SuccessCount = SuccessCount + 1


                            For i = GetAns.Length - 1 To 0 Step -1
                                ' A success row's after-balance is the previous after-balance less
                                ' its own amount, starting from the oldest row's balance.
                                If GetAns(i).Equals("S") Then
                                    If (i = GetAns.Length - 1) Then

                                        EndBal(i) = Balance(Balance.Length - 1) - Amnt(i + 1)

                                    Else
                                        EndBal(i) = EndBal(i + 1) - Amnt(i + 1)
                                    End If
                                End If
                                ' A failed row keeps the previous after-balance unchanged.
                                If GetAns(i).Equals("F") Then
                                    If (i = GetAns.Length - 1) Then

                                        ' When GetAns has four entries, Balance(i + 2) here is
                                        ' Balance(5), the oldest row's balance.
                                        EndBal(i) = Balance(i + 2)
                                    Else
                                        EndBal(i) = EndBal(i + 1)

                                    End If
                                End If
                            Next

                            If GetAns.Length - (1).Equals("F") Then
                                msg = "Really want to Change this Records Timeout To Failed?" + vbCrLf + vbCrLf
                                For i = 0 To GetAns.Length - 1

                                    If (GetAns(i).Equals("F")) Then
                                        msg = msg & Autono(i + 1) & " * " & MobileNo(i + 1) & " * " & Amnt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbCrLf + vbCrLf

                                    End If
                                Next
                            End If
                            If GetAns.Length - (1).Equals("S") Then
                                msg = msg + "Really want to Change this Records Timeout To Success?" + vbCrLf + vbCrLf
                                For i = 0 To GetAns.Length - 1

                                    If (GetAns(i).Equals("S")) Then

                                        msg = msg & Autono(i + 1) & " * " & MobileNo(i + 1) & " * " & Amnt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbCrLf + vbCrLf

                                    End If
                                Next
                            End If

                            ' Rows marked "F" are refunded and failed; any other entry is written
                            ' as a success, oldest first.
                            For i = GetAns.Length - 1 To 0 Step -1
                                If (GetAns(i).Equals("F")) Then
                                    ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", CInt(Amnt(i + 1)), MobileNo(i + 1) & "*" & Service(i + 1) & "*" & Amnt(i + 1), CInt(Autono(i + 1)))
                                    UpdToFailed(EndBal(i), Autono(i + 1), Amnt(i + 1), chnl)
                                Else
                                    UpdToSuccess(EndBal(i), Autono(i + 1))
                                End If
                            Next

                        Else
                            ' NoCount counts matching windows where no combination was found.
                            NoCount += 1

                        End If
                    End If
                End If

                total = total - 1
            End If

        Next

        ' The summary replaces any confirmation text built above.
        msg = "Auto Correction done for " & ChnlTot & " Slots" + vbCrLf + vbCrLf
        msg = msg + "Decision Taken on " & SuccessCount & " out of " & ChnlTot & vbCrLf & vbCrLf
        msg = msg + "Decision Not Taken on " & NoCount & " out of " & ChnlTot
        ' Inserting at position 0 puts the newest summary first in the channel's log entry.
        txtlog(chnll) = txtlog(chnll).Insert(0, msg + vbCrLf)
        msg = ""
        Return True

    End Function
    ''' <summary>
    ''' Passes the form's recharge_info_channel_no to Display6.
    ''' </summary>
    Private Sub btnAuto6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAuto6.Click
        Display6(recharge_info_channel_no)

    End Sub
    ''' <summary>
    ''' Marks one row Success with its rebuilt SIM balance and queues a notify row for it. Any
    ''' exception adds its stack trace to the front of ErrorLogTab, and True is returned either way.
    ''' </summary>
    Public Function UpdToSuccess(ByVal UpdSimbalance As String, ByVal AutoNo As String) As Object
        Try
            Corrected = True
            ' The notify insert runs only if this update does not throw, because both share one
            ' Try.
            com = New OleDbCommand("update rechargetable set Status='Success',SimBalance=? where AutoNo=?", con)
            com.Parameters.AddWithValue("@SimBalance", UpdSimbalance)
            com.Parameters.AddWithValue("@AutoNo", AutoNo)
            com.ExecuteNonQuery()
            com = New OleDbCommand("insert into notify values (?, false, '',false )", con)
            com.Parameters.AddWithValue("@AutoNo", AutoNo)
            com.ExecuteNonQuery()
        Catch ex As Exception
            ErrorLogTab = ErrorLogTab.Insert(0, ex.StackTrace + vbCrLf)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Like UpdToSuccess, but marks the row Failed and adds the amount back to ChannelBalance for
    ''' chnl before queuing the notify row. An exception partway through leaves the earlier
    ''' statements applied and skips the rest.
    ''' </summary>
    Public Function UpdToFailed(ByVal UpdSimbalance As String, ByVal AutoNo As String, ByVal Amnt As String, ByVal chnl As String) As Object
        Try
            Corrected = True
            com = New OleDbCommand("update rechargetable set Status='Failed',SimBalance=? where AutoNo=?", con)
            com.Parameters.AddWithValue("@SimBalance", UpdSimbalance)
            com.Parameters.AddWithValue("@AutoNo", AutoNo)
            com.ExecuteNonQuery()
            ' Amnt is passed as a string parameter and added to the stored Balance by the
            ' database.
            com = New OleDbCommand("update ChannelBalance set Balance = Balance + ? where ChannelId = ?", con)
            com.Parameters.AddWithValue("@Amnt", Amnt)
            com.Parameters.AddWithValue("@ChannelId", chnl)
            com.ExecuteNonQuery()
            com = New OleDbCommand("insert into notify values (?, false, '',false )", con)
            com.Parameters.AddWithValue("@AutoNo", AutoNo)
            com.ExecuteNonQuery()
        Catch ex As Exception
            ErrorLogTab = ErrorLogTab.Insert(0, ex.StackTrace + vbCrLf)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sums every entry but the last through Val. For a six-entry array that is indexes 0 to 4, the
    ''' same total as balvalue in AutoCorrect4.
    ''' </summary>
    Public Function GetAmnt(ByVal Amnt() As String) As Object
        Dim retnvalue As Integer = 0
        For i As Integer = 0 To Amnt.Length - 2
            retnvalue = retnvalue + Val(Amnt(i))
        Next
        Return retnvalue
    End Function
    ''' <summary>
    ''' Returns True only when the first and last entries are "Success" and every entry between is
    ''' "Timeout". An array of length 2 has no middle, so c stays False and the result is False.
    ''' </summary>
    Public Function CheckStatus(ByVal Status() As String) As Object
        Dim i As Integer
        Dim b As Boolean = False
        Dim c As Boolean = False
        Dim d As Boolean = False
        If (Status(0) = "Success" And Status(Status.Length - 1) = "Success") Then
            b = True
            For i = 1 To Status.Length - 2
                If (Status(i) = "Timeout") Then
                    c = True
                Else
                    c = False
                    ' A single non-Timeout entry clears c and stops the scan, so one bad middle
                    ' row fails the check.
                    Exit For
                End If
            Next
        End If
        If (b And c) Then
            d = True
        End If

        Return d
    End Function

End Class
