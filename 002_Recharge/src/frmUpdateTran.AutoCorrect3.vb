' Reconciles runs of Timeout recharges on one channel against the balances recorded on the Success
' rows around them. The timer handler sets a window from midnight to now and runs AutoCorrect3
' between AutoCorrect2 and AutoCorrect4. AutoCorrect3 counts today's rows in that window, then
' slides a five-row window from the newest rows toward older ones. Where three Timeouts sit
' between two Successes, the drop in balance decides which rows become Success and which become
' Failed with a refund, and a tally is prepended to the channel's log. Form fields such as com,
' dr, chnl, FTime and MinTime carry state between these members.
Imports System.Data.OleDb

Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"
#End Region
    ''' <summary>
    ''' Returns True whenever it finishes; its effects are the row updates, refunds and the log
    ''' entry for channel chnll.
    ''' </summary>
    Function AutoCorrect3(ByVal chnll As String) As Object
        Dim TotalCnt, i As Integer
        Dim msg As String
        chnl = "Channel" & chnll
        Dim j As Integer = 0
        Dim k As Integer
        ' The count fixes how many passes the loop below makes, and each pass then shortens the
        ' inner query by one row.
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel='" & Me.chnl & "' and Format (curtime, 'Short Date') ='" & Now.Date & "' and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "#", con)
        dr = com.ExecuteReader
        If dr.Read Then
            TotalCnt = CInt(dr.Item("cnt"))
        End If
        dr.Close()
        Dim N As Integer = 4
        ' With N = 4 each array holds indices 0 to 4, one slot per row of the top 5 query.
        Dim UserName(N), AutoNo(N), MobileNo(N), Service(N), Balance(N), Status(N), amt(N) As String
        Dim f, q As Integer
        f = 0
        q = 0
        Dim Slots As Integer = 0
        ' The For bound is evaluated once, so decreasing TotalCnt inside the loop does not change
        ' the number of passes. It only shrinks the window, and a pass does work only while more
        ' than two rows remain.
        For j = 0 To TotalCnt - 1
            If TotalCnt > 2 Then

                If j = 0 Then
                    ' The inner query keeps the first TotalCnt rows by ascending autono, and the
                    ' outer one takes the last five of those, newest first. Index 0 is therefore
                    ' the newest row and index 4 the oldest.
                    com1 = New OleDbCommand("select top 5 * from [Select top " & TotalCnt & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & chnl & "' and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "# order by autono ; ]. as t1 where Channel='" & chnl & "' order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top 5 * from [Select top " & TotalCnt & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & chnl & "' and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "# order by autono ; ]. as t1 where Channel='" & chnl & "' order by autono desc", con)
                End If
                dr1 = com1.ExecuteReader
                Dim b As Integer = 0
                While dr1.Read
                    UserName(b) = CStr(dr1.GetValue(20))
                    Service(b) = CStr(dr1.GetValue(4))
                    AutoNo(b) = CStr(dr1.GetValue(0))
                    MobileNo(b) = CStr(dr1.GetValue(21))
                    amt(b) = CStr(dr1.GetValue(6))
                    Status(b) = CStr(dr1.GetValue(8))
                    Balance(b) = CStr(dr1.GetValue(10))
                    b = b + 1
                End While
                dr1.Close()
                ' A slot must have Success at both ends and Timeout on the three rows between
                ' them.
                If Status(0) = "Success" And Status(N) = "Success" And (Status(1) = "Timeout" And Status(2) = "Timeout" And Status(3) = "Timeout") Then
                    Dim balDrop, amtSum As Integer
                    ' Balance(N) is the older Success balance and Balance(0) the newer one, so
                    ' this is how much the balance fell across the slot.
                    balDrop = Balance(N) - Balance(0)
                    amtSum = Val(amt(0)) + Val(amt(1)) + Val(amt(2)) + Val(amt(3))
                    Slots = Slots + 1
                    ' If the fall equals all four amounts, the three Timeouts were charged. For
                    ' example, balances 1000 and 800 with amounts 30, 20, 50 and 100 give 200 =
                    ' 200.
                    If balDrop = amtSum Then
                        Dim SuccessVals(N - 2) As String
                        ' This walks from oldest to newest, subtracting each amount in turn. With
                        ' the numbers above it gives 900, 850 and 830, and 830 minus 30 matches
                        ' the newer balance of 800.
                        For k = SuccessVals.Length - 1 To 0 Step -1
                            If k = SuccessVals.Length - 1 Then
                                SuccessVals(k) = Balance(Balance.Length - 1) - amt(k + 1)
                            Else
                                SuccessVals(k) = CDbl(SuccessVals(k + 1) - amt(k + 1))
                            End If
                        Next

                        msg = "Really want to Change this Records TimeOut to Success?" & vbNewLine & vbNewLine
                        For i = 0 To SuccessVals.Length - 1
                            msg = msg & AutoNo(i + 1) & " * " & MobileNo(i + 1) & " * " & amt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbNewLine & vbNewLine
                        Next
                        q = q + 1
                        ' Updates run from the oldest Timeout to the newest, passing each row's
                        ' rebuilt balance.
                        For k = SuccessVals.Length - 1 To 0 Step -1
                            UpdToSuccess(SuccessVals(k), AutoNo(k + 1))
                        Next

                    ElseIf Balance(N) = Val(Balance(0)) + Val(amt(0)) Then
                        Dim FailedVals(N - 2) As String
                        For k = FailedVals.Length - 1 To 0 Step -1
                            If k = FailedVals.Length - 1 Then
                                ' A failed row leaves the balance unchanged, so every entry
                                ' carries the older Success balance forward.
                                FailedVals(k) = Balance(Balance.Length - 1)
                            Else
                                FailedVals(k) = FailedVals(k + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Failed?" & vbNewLine & vbNewLine
                        For i = 0 To FailedVals.Length - 1
                            msg = msg & AutoNo(i + 1) & " * " & MobileNo(i + 1) & " * " & amt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbNewLine & vbNewLine
                        Next
                        q = q + 1
                        For k = FailedVals.Length - 1 To 0 Step -1
                            ' Each failed row gets a "Refund" entry of its amount for its user
                            ' before it is marked Failed.
                            ObjFunction.CreditDebitWithBalance("Dr", UserName(k + 1), "Refund", "", amt(k + 1), MobileNo(k + 1) & "*" & Service(k + 1) & "*" & amt(k + 1), AutoNo(k + 1))
                            UpdToFailed(FailedVals(k), AutoNo(k + 1), amt(k + 1), Me.chnl)

                        Next

                    Else
                        ' This is the part of the fall that the three Timeouts account for, once
                        ' the newer Success amount is excluded.
                        sum = Val(Balance(N)) - (Val(Balance(0)) + Val(amt(0)))
                        Dim Obj As New TestClass
                        ' The result is read per Timeout row as "S" or "F", index k standing for
                        ' row k + 1. A first element of "False" means no decision.
                        GetAns = CType(Obj.MatchValue(amt, amt.Length - 2, sum), String())
                        Dim VasVals(GetAns.Length - 1) As String
                        If GetAns(0) <> "False" Then
                            q = q + 1
                            For k = GetAns.Length - 1 To 0 Step -1
                                If GetAns(k).Equals("S") Then

                                    If k = GetAns.Length - 1 Then
                                        ' A row marked "S" lowers the running balance by its
                                        ' amount. A row marked "F" carries the balance forward
                                        ' unchanged.
                                        VasVals(k) = Balance(Balance.Length - 1) - amt(k + 1)
                                    Else
                                        VasVals(k) = CDbl(VasVals(k + 1) - amt(k + 1))
                                    End If
                                End If
                                If GetAns(k).Equals("F") Then
                                    If k = GetAns.Length - 1 Then
                                        VasVals(k) = Balance(k + 2)
                                    Else
                                        VasVals(k) = VasVals(k + 1)
                                    End If
                                End If

                            Next

                            If GetAns.Length - (1).Equals("F") <> 0 Then
                                msg = "Really want to Change this Records Timeout To Failed?" & vbNewLine & vbNewLine
                                For i = 0 To GetAns.Length - 1
                                    If GetAns(i).Equals("F") Then
                                        msg = msg & AutoNo(i + 1) & " * " & MobileNo(i + 1) & " * " & amt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbNewLine & vbNewLine
                                    End If
                                Next
                            End If

                            If GetAns.Length - (1).Equals("S") <> 0 Then
                                msg = msg & "Really want to Change this Records Timeout To Success?" & vbNewLine & vbNewLine
                                For i = 0 To GetAns.Length - 1
                                    If GetAns(i).Equals("S") Then
                                        msg = msg & AutoNo(i + 1) & " * " & MobileNo(i + 1) & " * " & amt(i + 1) & " * " & Status(i + 1) & " * " & Balance(i + 1) & vbNewLine & vbNewLine
                                    End If
                                Next
                            End If
                            ' Failed rows are refunded and marked Failed, and the rest are marked
                            ' Success, from the oldest row to the newest.
                            For k = GetAns.Length - 1 To 0 Step -1
                                If GetAns(k).Equals("F") Then
                                    ObjFunction.CreditDebitWithBalance("Dr", UserName(k + 1), "Refund", "", amt(k + 1), MobileNo(k + 1) & "*" & Service(k + 1) & "*" & amt(k + 1), AutoNo(k + 1))
                                    UpdToFailed(VasVals(k), AutoNo(k + 1), amt(k + 1), chnl)

                                Else
                                    UpdToSuccess(VasVals(k), AutoNo(k + 1))
                                End If
                            Next
                        Else
                            ' The f counter records slots where the match gave no decision, for
                            ' the summary below.
                            f = f + 1
                        End If
                    End If
                End If
                ' Dropping one row from the inner query moves the five-row window one row older
                ' for the next pass.
                TotalCnt = TotalCnt - 1
            End If
        Next j
        ' This replaces any per-slot prompt text with the totals: slots found, slots decided (q)
        ' and slots left undecided (f).
        msg = "Auto Correction done for " & Slots & " Slots" & vbNewLine & vbNewLine
        msg = msg & "Decision Taken on " & q & " out of " & Slots & vbNewLine & vbNewLine
        msg = msg & "Decision Not Taken on " & f & " out of " & Slots & ""
        ' The newest summary goes at the top of this channel's log text.
        txtlog(chnll) = txtlog(chnll).Insert(0, msg & vbNewLine)
        msg = ""
        Return True

    End Function

    Private Sub btnAuto4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto4.Click
        DynamicDisplay(recharge_info_channel_no, 3)
    End Sub

    Private Sub btnAuto5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto5.Click
        DynamicDisplay(recharge_info_channel_no, 4)
    End Sub

    ''' <summary>
    ''' Every AutoCorrectBalTimer ticks, runs the unattended scans for this form's channel number over
    ''' today's rows (FTime to MinTime), so a row that turned Timeout after it arrived is still reached,
    ''' and reloads the list when a row changed.
    ''' </summary>
    Private Sub TimerRechargeInfo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRechargeInfo.Tick
        ' The timer tick only counts until AutoCorrectBalTimer ticks have passed, then resets the
        ' counter and runs the scans.
        GetAutoCorrectBalTimer += 1
        If GetAutoCorrectBalTimer < AutoCorrectBalTimer Then Exit Sub
        GetAutoCorrectBalTimer = 0
        ' The window runs from midnight today up to the moment of this tick.
        FTime = Today
        MinTime = Now
        ' Corrected is cleared first, so the list is reloaded only when one of the three scans
        ' sets it.
        Corrected = False
        ' Mid drops the first seven characters. For a value such as Channel3 this leaves 3, which
        ' AutoCorrect3 turns back into the channel name.
        AutoCorrect2(Mid(recharge_info_channel_no, 8))
        AutoCorrect3(Mid(recharge_info_channel_no, 8))
        AutoCorrect4(Mid(recharge_info_channel_no, 8))
        If Corrected Then ReadFolder()
    End Sub
End Class
