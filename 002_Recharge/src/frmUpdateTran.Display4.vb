' Scans today's recharge rows for one channel in overlapping windows of four consecutive records
' and proposes status changes for the two middle records of each window. Display4 counts the day's
' rows, then slides the window from the newest row backward one record per pass. The oldest and
' newest balances in a window bound the drop that the middle rows must explain, and that drop
' decides between success, failed (with refund) or a per-row split from TestClass.MatchValue. Each
' proposal needs a Yes on a dialog, and a summary follows. Connection, commands, readers, ans, sum
' and GetAns are form-level fields shared with other code.
Imports System.Data.OleDb

Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    Private Function Display4(ByVal chnl As String)
        Dim msg As String
        Dim cnt As Integer
        Dim ss As String
        Dim i, d, D1, Total As Integer
        Dim pass As Integer = 0
        ' Window size is Limit + 1 = 4 rows, so every array has indices 0 (newest) to 3 (oldest).
        Dim Limit As Integer = 3
        Dim s() As String
        Dim MobileNo() As String
        Dim Balance() As String
        Dim Service() As String
        Dim Status() As String
        Dim Amnt() As String
        Dim UserName() As String
        Dim dd As Integer = 0
        D1 = 0
        d = 0
        ReDim s(limit)
        ReDim MobileNo(limit)
        ReDim Amnt(limit)
        ReDim Status(limit)
        ReDim Balance(limit)
        ReDim UserName(limit)
        ReDim Service(limit)
        ' Doubling single quotes keeps the channel value from ending the SQL string literals it is
        ' pasted into.
        Dim sqlChnl As String = Replace(chnl, "'", "''")
        ' Counts the channel's rows whose CurTime falls on today's date, compared as short date
        ' text. The window query below needs this count.
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel='" & sqlChnl & "' and Format (curtime, 'Short Date') ='" & Now.Date & "'", con)
        dr = com.ExecuteReader
        If dr.Read Then
            cnt = dr.Item("cnt")
        End If
        ' The upper bound is fixed when the loop starts, so decrementing cnt inside the loop only
        ' moves the window and changes the cnt > 2 test.
        For pass = 0 To cnt - 1
            ' At least three rows must remain for a window to be worth examining.
            If cnt > 2 Then
                If pass = 0 Then
                    ' With cnt = 10, the inner query takes today's first 10 rows by autono and the
                    ' outer query keeps the 4 highest, rows 7 to 10, newest first. Both branches
                    ' build the same query.
                    com1 = New OleDbCommand("select top " & (limit + 1) & " * from [Select top " & (cnt) & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & sqlChnl & "' order by autono ; ]. as t1 where Channel='" & sqlChnl & "' order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top " & (limit + 1) & " * from [Select top " & (cnt) & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & sqlChnl & "' order by autono ; ]. as t1 where Channel='" & sqlChnl & "' order by autono desc", con)
                End If
                dr1 = com1.ExecuteReader
                Dim p As Integer = 0
                ' Columns are read by ordinal position, so the table's column order must match
                ' these indices.
                While dr1.Read
                    UserName(p) = dr1.GetValue(20)
                    Service(p) = dr1.GetValue(4)
                    s(p) = dr1.GetValue(0)
                    MobileNo(p) = dr1.GetValue(21)
                    Amnt(p) = dr1.GetValue(6)
                    Status(p) = dr1.GetValue(8)
                    Balance(p) = dr1.GetValue(10)
                    p = p + 1
                End While

                ' The window is used only when CheckStatus's result converts to True.
                ss = CheckStatus(Status)
                If ss = True Then
                    ' This is the balance drop across the window. With Balance(3) = 1000 and
                    ' Balance(0) = 850, Total = 150.
                    Total = CDbl(Balance(limit)) - CDbl(Balance(0))
                    Dim amount As Integer = GetAmnt(Amnt)
                    ' dd counts windows that passed the status check and are reported as slots.
                    dd = dd + 1
                    If Total = amount Then
                        ' There are two entries, one for each middle row. Entry i belongs to row i
                        ' + 1.
                        Dim b(limit - 2) As String
                        For i = b.Length - 1 To 0 Step -1
                            If i = b.Length - 1 Then
                                ' Balances are rebuilt from the oldest row forward: with
                                ' Balance(3) = 1000, Amnt(2) = 100 and Amnt(1) = 50, b(1) = 900 and
                                ' b(0) = 850.
                                b(i) = Balance(Balance.Length - 1) - Amnt(i + 1)
                            Else
                                b(i) = b(i + 1) - Amnt(i + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Success?" + vbCrLf + vbCrLf
                        For i = 0 To b.Length - 1
                            msg += s(i + 1) + " * " + MobileNo(i + 1) + " * " + Amnt(i + 1) + " * " + Status(i + 1) + " * " + Balance(i + 1) + vbCrLf + vbCrLf
                        Next

                        ' Nothing is written unless the user confirms the listed rows.
                        ans = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If ans = vbYes Then
                            d = d + 1
                            ' Updates run from the older middle row to the newer one, matching how
                            ' the balances were chained.
                            For i = b.Length - 1 To 0 Step -1
                                UpdToSuccess(b(i), s(i + 1))
                            Next

                        End If
                    ElseIf CDbl(Balance(limit)) = Val(Balance(0)) + Val(Amnt(0)) Then
                        ' The newest row alone explains the drop, so neither middle row deducted
                        ' anything. Each keeps the oldest balance unchanged.
                        Dim ar(limit - 2) As String
                        For i = ar.Length - 1 To 0 Step -1
                            If i = ar.Length - 1 Then
                                ar(i) = Balance(Balance.Length - 1)
                            Else
                                ar(i) = ar(i + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Failed?" + vbCrLf + vbCrLf
                        For i = 0 To ar.Length - 1
                            msg += s(i + 1) + " * " + MobileNo(i + 1) + " * " + Amnt(i + 1) + " * " + Status(i + 1) + " * " + Balance(i + 1) + vbCrLf + vbCrLf
                        Next
                        ans = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = vbYes Then
                            d = d + 1
                            For i = ar.Length - 1 To 0 Step -1
                                ' Each failed row is refunded to its user before its status is
                                ' written. The description joins mobile number, service and amount
                                ' with "*".
                                ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", Amnt(i + 1), MobileNo(i + 1) + "*" + Service(i + 1) + "*" + Amnt(i + 1), s(i + 1))
                                UpdToFailed(ar(i), s(i + 1), Amnt(i + 1), chnl)
                            Next
                        End If
                    Else
                        ' sum is the drop the middle rows must account for: with Balance(3) =
                        ' 1000, Balance(0) = 700 and Amnt(0) = 200, sum = 100.
                        sum = Val(Balance(limit)) - (Val(Balance(0)) + Val(Amnt(0)))

                        Dim obj As New TestClass
                        ' MatchValue is given the two middle amounts and the unexplained drop. Its
                        ' result holds "S" or "F" per middle row, or "False" first when no split
                        ' is found.
                        GetAns = obj.MatchValue(Amnt, Amnt.Length - 2, sum)
                        Dim Autofill(GetAns.Length - 1) As String
                        If GetAns(0) <> "False" Then
                            d = d + 1
                            For i = GetAns.Length - 1 To 0 Step -1
                                If GetAns(i).Equals("S") Then
                                    If i = GetAns.Length - 1 Then
                                        ' A success row deducts its amount from the next older
                                        ' balance. With Balance(3) = 1000, an "S" last row with
                                        ' amount 100 gives 900.
                                        Autofill(i) = CDbl(Balance(Balance.Length - 1)) - CDbl(Amnt(i + 1))
                                    Else
                                        Autofill(i) = CDbl(Autofill(i + 1)) - CDbl(Amnt(i + 1))
                                    End If
                                End If
                                If GetAns(i).Equals("F") Then
                                    If i = GetAns.Length - 1 Then
                                        ' A failed oldest middle row keeps the window's oldest
                                        ' balance, which is Balance(i + 2) when i = 1.
                                        Autofill(i) = Balance(i + 2)
                                    Else
                                        Autofill(i) = Autofill(i + 1)
                                    End If
                                End If
                            Next

                            ' (1).Equals("F") is False, so this test holds whenever GetAns has any
                            ' entry. Only rows marked "F" are listed.
                            If GetAns.Length - CInt((1).Equals("F")) <> 0 Then
                                msg = "Really want to Change this Records Timeout To Failed?" + vbCrLf + vbCrLf
                                For i = 0 To GetAns.Length - 1
                                    If GetAns(i).Equals("F") = True Then
                                        msg += s(i + 1) + " * " + MobileNo(i + 1) + " * " + Amnt(i + 1) + " * " + Status(i + 1) + " * " + Balance(i + 1) + vbCrLf + vbCrLf

                                    End If
                                Next
                            End If
                            ' This appends to the failed list above, so a single dialog shows both
                            ' groups.
                            If GetAns.Length - CInt((1).Equals("S")) <> 0 Then
                                msg = msg + "Really want to Change this Records Timeout To Success?" + vbCrLf + vbCrLf
                                For i = 0 To GetAns.Length - 1
                                    If GetAns(i).Equals("S") = True Then
                                        msg += s(i + 1) + " * " + MobileNo(i + 1) + " * " + Amnt(i + 1) + " * " + Status(i + 1) + " * " + Balance(i + 1) + vbCrLf + vbCrLf

                                    End If
                                Next
                            End If

                            ans = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If ans = vbYes Then
                                ' A failed row is refunded and marked failed. Every other row is
                                ' marked success, using its chained Autofill balance.
                                For i = GetAns.Length - 1 To 0 Step -1
                                    If GetAns(i).Equals("F") = True Then
                                        ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", Amnt(i + 1), MobileNo(i + 1) + "*" + Service(i + 1) + "*" + Amnt(i + 1), s(i + 1))
                                        UpdToFailed(Autofill(i), s(i + 1), Amnt(i + 1), chnl)
                                    Else
                                        UpdToSuccess(Autofill(i), s(i + 1))
                                    End If
                                Next
                            End If
                        Else
                            ' D1 counts windows where MatchValue found no split.
                            D1 = D1 + 1
                        End If

                    End If

                End If
                ' Lowering cnt shifts the next window one row older, for example from rows 7 to 10
                ' to rows 6 to 9.
                cnt = cnt - 1
            End If
        Next
        ' The summary reports examined windows (dd), confirmed or matched decisions (d) and
        ' unmatched windows (D1).
        msg = "Auto Correction done for " & dd & " Slots" + vbCrLf + vbCrLf
        msg = msg + "Decision Taken on " & d & " out of " & dd & vbCrLf + vbCrLf
        msg = msg + "Decision Not Taken on " & D1 & " out of " & dd & ""
        MessageBox.Show(msg, "Auto Scan Done", MessageBoxButtons.OK)
        ' ReadFolder runs after the summary dialog is closed.
        Call ReadFolder()
        msg = ""
        Return True

    End Function

    Private Sub btnSyn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyn.Click
        ' The scan always runs for the channel held in recharge_info_channel_no.
        Display4(recharge_info_channel_no)
    End Sub
End Class
