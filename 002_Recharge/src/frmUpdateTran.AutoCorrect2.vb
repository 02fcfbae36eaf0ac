' Reconciles one channel's timed-out recharge records for today by comparing balances across a
' sliding window of four consecutive rows. AutoCorrect2 counts the channel's rows between FTime
' and MinTime and then steps the window back one row per pass. In each window it works out whether
' the two middle rows were charged, using Balance and Amnt of the newest and oldest rows. It then
' marks each middle row as success, or refunds it and marks it failed, and prepends a per-channel
' summary to txtlog. It uses the form's shared con, com, dr, com1, dr1, chnl, sum and GetAns
' members, so it is not reentrant.
Imports System.Data.OleDb
Imports Recharge.TestClass
Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    Function AutoCorrect2(ByVal chnll As String)

        Dim total As Integer
        Dim t, i, j As Integer
        Dim Limit As Integer = 3
        Dim samet As String
        Dim msg As String
        Dim k, m As Integer
        Dim Service As String()
        Dim UserName As String()
        Dim AutoNo As String()
        Dim MobileNo As String()
        Dim Amnt As String()
        Dim Status As String()
        Dim Balance As String()
        Dim Slots As Integer = 0
        m = 0
        k = 0
        j = 0
        ' Each array holds Limit + 1 = 4 entries, since VB array bounds are upper indexes, one per
        ' row of the window.
        AutoNo = New String(Limit) {}
        MobileNo = New String(Limit) {}
        Amnt = New String(Limit) {}
        Status = New String(Limit) {}
        Balance = New String(Limit) {}
        UserName = New String(Limit) {}
        Service = New String(Limit) {}
        ' The stored channel value is the prefix "Channel" followed by the argument, while txtlog
        ' is indexed by the bare argument.
        chnl = "Channel" & chnll
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel=? and Format (curtime, 'Short Date') ='" & Now.Date & "' and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "#", con)
        com.Parameters.AddWithValue("@channel", chnl)
        ' The count fixes how many window passes run; if no row comes back, total stays 0 and the
        ' loop body never runs.
        dr = com.ExecuteReader()
        If dr.Read() Then
            total = dr("cnt")
        End If
        dr.Close()
        ' VB evaluates the For end bound once, so decrementing total inside the loop does not
        ' shorten the loop. Passes only do work while total is above 2.
        For i = 0 To total - 1
            If total > 2 Then
                If i = 0 Then
                    ' The inner query takes the first total rows by autono, and the outer query
                    ' takes the last four of those in descending order. So index 0 is the newest
                    ' row and index Limit is the oldest. With total=10 the window is the 7th to
                    ' 10th rows.
                    com1 = New OleDbCommand("select top " & Limit + 1 & " * from [Select top " & total & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel=? and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "# order by autono ; ]. as t1 where Channel=? order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top " & Limit + 1 & " * from [Select top " & total & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel=? and CurTime between #" & JetTime(FTime) & "# and #" & JetTime(MinTime) & "# order by autono ; ]. as t1 where Channel=? order by autono desc", con)
                End If
                ' OleDb binds ? placeholders by position, so the inner channel parameter must be
                ' added before the outer one.
                com1.Parameters.AddWithValue("@channel", chnl)
                com1.Parameters.AddWithValue("@outerchannel", chnl)


                dr1 = com1.ExecuteReader()
                t = 0

                ' Columns are read by ordinal (0, 4, 6, 8, 10, 20, 21), so reordering
                ' rechargetable's columns would break this mapping. t never exceeds Limit+1
                ' because the query returns at most four rows.
                While dr1.Read()
                    UserName(t) = dr1.GetValue(20)
                    Service(t) = dr1.GetValue(4)
                    AutoNo(t) = dr1.GetValue(0)
                    MobileNo(t) = dr1.GetValue(21)
                    Amnt(t) = dr1.GetValue(6)
                    Status(t) = dr1.GetValue(8)
                    Balance(t) = dr1.GetValue(10)
                    t = t + 1
                End While
                dr1.Close()
                samet = CheckStatus(Status)
                If samet = True Then
                    Dim res As Integer
                    Dim mut As Integer
                    ' The string balances are converted implicitly. res is the drop from the
                    ' oldest balance to the newest, and it is compared with GetAmnt's result for
                    ' the window's amounts.
                    res = Balance(Limit) - Balance(0)
                    mut = CInt(GetAmnt(Amnt))
                    Slots = Slots + 1
                    If res = mut Then
                        ' A holds each middle row's balance if both succeeded, worked back from
                        ' Balance(3): Balance(3)=1000, Amnt(2)=50, Amnt(1)=20 gives A(1)=950,
                        ' A(0)=930.
                        Dim A(Limit - 2) As String
                        For j = A.Length - 1 To 0 Step -1
                            If j = A.Length - 1 Then
                                A(j) = Balance(Balance.Length - 1) - Amnt(j + 1)
                            Else
                                A(j) = A(j + 1) - Amnt(j + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Success?" & vbCrLf & vbCrLf
                        For j = 0 To A.Length - 1
                            msg = msg & AutoNo(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & Status(j + 1) & " * " & Balance(j + 1) & vbCrLf & vbCrLf
                        Next
                        k = k + 1
                        For j = A.Length - 1 To 0 Step -1
                            ' Updates run from j=1 down, so the older row AutoNo(2) is written
                            ' before AutoNo(1), each with its recomputed balance.
                            UpdToSuccess(A(j), AutoNo(j + 1))
                        Next
                    ElseIf Balance(Limit) = Val(Balance(0)) + Val(Amnt(0)) Then
                        ' Every entry of B carries Balance(Limit) unchanged, since a failed row
                        ' leaves the balance as it was.
                        Dim B(Limit - 2) As String
                        For j = B.Length - 1 To 0 Step -1
                            If j = B.Length - 1 Then
                                B(j) = Balance(Balance.Length - 1)
                            Else
                                B(j) = B(j + 1)
                            End If
                        Next
                        msg = "Really want to Change this Records TimeOut to Failed?" & vbCrLf & vbCrLf
                        For j = 0 To B.Length - 1
                            msg = msg & AutoNo(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & Status(j + 1) & " * " & Balance(j + 1) & vbCrLf & vbCrLf
                        Next
                        k = k + 1
                        For j = B.Length - 1 To 0 Step -1
                            ' Each middle row is first refunded through CreditDebitWithBalance
                            ' with a mobile*service*amount narration. It is then marked failed
                            ' with its carried balance.
                            ObjFunction.CreditDebitWithBalance("Dr", UserName(j + 1), "Refund", "", Amnt(j + 1), MobileNo(j + 1) & "*" & Service(j + 1) & "*" & Amnt(j + 1), AutoNo(j + 1))
                            UpdToFailed(B(j), AutoNo(j + 1), Amnt(j + 1), chnl)
                        Next

                    Else
                        ' sum is the balance change left unexplained by the newest row. Example:
                        ' Balance(3)=1000, Balance(0)=880, Amnt(0)=50 gives sum=70.
                        sum = Val(Balance(Limit)) - (Val(Balance(0)) + Val(Amnt(0)))
                        Dim objTest As New TestClass
                        ' MatchValue receives all four amounts and the count Amnt.Length-2 = 2.
                        ' Its result is read either as one "S"/"F" code per middle row, or as
                        ' "False" in element 0.
                        GetAns = objTest.MatchValue(Amnt, Amnt.Length - 2, sum)
                        Dim GetAns1(GetAns.Length - 1) As String
                        If GetAns(0) <> "False" Then
                            k = k + 1
                            ' Like A and B, GetAns1 is filled from the oldest middle row
                            ' backwards. An "S" row subtracts its amount from the next older
                            ' balance, and an "F" row carries that balance unchanged.
                            For j = GetAns.Length - 1 To 0 Step -1
                                If GetAns(j).Equals("S") Then
                                    If j = GetAns.Length - 1 Then
                                        GetAns1(j) = Balance(Balance.Length - 1) - Amnt(j + 1)
                                    Else
                                        GetAns1(j) = GetAns1(j + 1) - Amnt(j + 1)
                                    End If
                                End If
                                If GetAns(j).Equals("F") Then
                                    If j = GetAns.Length - 1 Then
                                        GetAns1(j) = Balance(j + 2)
                                    Else
                                        GetAns1(j) = GetAns1(j + 1)

                                    End If
                                End If
                            Next

                            If GetAns.Length - (1).Equals("F") Then

                                msg = "Really want to Change this Records Timeout To Failed?" & vbCrLf & vbCrLf


                                For j = 0 To GetAns.Length - 1
                                    If GetAns(j).Equals("F") Then

                                        msg = msg & AutoNo(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & Status(j + 1) & " * " & Balance(j + 1) & vbCrLf & vbCrLf


                                    End If
                                Next
                            End If

                            If GetAns.Length - (1).Equals("S") Then


                                msg = msg & "Really want to Change this Records Timeout To Success?" & vbCrLf & vbCrLf

                                For j = 0 To GetAns.Length - 1
                                    If GetAns(j).Equals("S") Then

                                        msg = msg & AutoNo(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & Status(j + 1) & " * " & Balance(j + 1) & vbCrLf & vbCrLf


                                    End If
                                Next
                            End If

                            ' An "F" row is refunded and marked failed, and any other code is
                            ' marked success. Each row gets the balance computed for it in
                            ' GetAns1.
                            For j = GetAns.Length - 1 To 0 Step -1
                                If GetAns(j).Equals("F") Then
                                    ObjFunction.CreditDebitWithBalance("Dr", UserName(j + 1), "Refund", "", Amnt(j + 1), MobileNo(j + 1) & "*" & Service(j + 1) & "*" & Amnt(j + 1), AutoNo(j + 1))
                                    UpdToFailed(GetAns1(j), AutoNo(j + 1), Amnt(j + 1), chnl)
                                Else
                                    UpdToSuccess(GetAns1(j), AutoNo(j + 1))
                                End If


                            Next
                        Else
                            ' m counts windows where no mix of success and failure matched sum, so
                            ' those rows are left untouched.
                            m = m + 1

                        End If

                    End If


                End If
                ' Later passes build their window from this decremented total, one row older.
                total = total - 1
            End If
        Next
        ' Every slot counted in Slots increments exactly one of k or m.
        msg = "Auto Correction done for " & Slots & " Slots" & vbCrLf & vbCrLf
        msg = msg & "Decision Taken on " & k & " out of " & Slots & vbCrLf & vbCrLf
        msg = msg & "Decision Not Taken on " & m & " out of " & Slots & ""
        ' Insert(0, …) prepends the summary, so the newest run appears first in the channel's log.
        txtlog(chnll) = txtlog(chnll).Insert(0, msg & vbCrLf)
        msg = ""
        ' The function has no declared return type, so it returns Object. It returns True on every
        ' path that completes.
        Return True

    End Function


End Class
