' Scans today's recharge rows for one channel in overlapping windows of six, looking for four
' Timeout rows between two Success rows. It then uses the recorded balances to decide whether each
' timeout actually consumed its amount. Display6 counts the day's rows and repeatedly fetches the
' newest six among the oldest cnt rows, lowering cnt by one per pass so the window steps back one
' row at a time. For each matching window it rebuilds the balance each timeout row should carry
' and asks the user to confirm. On Yes it calls UpdToSuccess, or refunds through ObjFunction and
' then calls UpdToFailed, working from the oldest row. It uses the form's shared com, com1, dr,
' dr1 and con members and ends with a summary box and ReadFolder.
Imports System.Data.OleDb
Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    Private Function Display6(ByVal chnl As String)
        Dim u As Integer = 5
        Dim ansStr As String
        Dim i As Integer
        Dim cnt As Integer
        ' Each array has six slots, 0 to 5, filled from one window. Index 0 is the newest row by
        ' autono and index 5 the oldest, and all the parallel arrays share that indexing.
        Dim AutoNo(u) As String
        Dim Balance(u) As String
        Dim NoTimeoutInAns As Integer
        Dim msg As String
        Dim MobileNo(u) As String
        Dim Service(u) As String
        Dim Amount(u) As String
        Dim status(u) As String
        Dim UserName(u) As String
        Dim amtSum As Integer
        Dim balDrop As Integer
        ' ASInAns counts windows that match the Success/Timeout pattern, SFInAns those where a
        ' decision was found, and NoTimeoutInAns those where none was. All three feed the closing
        ' summary.
        Dim ASInAns As Integer = 0
        Dim SFInAns As Integer
        NoTimeoutInAns = 0
        SFInAns = 0
        ' The day filter compares Access's Format(curtime, 'Short Date') text with Now.Date, and
        ' single quotes in the channel are doubled before being embedded.
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel='" & Replace(chnl, "'", "''") & "' and Format (curtime, 'Short Date') ='" & Now.Date & "'", con)
        dr = com.ExecuteReader
        If dr.Read Then
            cnt = dr("cnt")
        End If
        ' The For bound is fixed from the first count while cnt shrinks inside the loop. Once the
        ' window would hold fewer than three rows, the remaining passes do nothing.
        For y = 0 To cnt - 1
            If cnt > 2 Then
                If y = 0 Then
                    ' The inner query takes the oldest cnt rows of the day and the outer one keeps
                    ' the newest six of them. For example, cnt=10 yields rows 10 down to 5, and
                    ' the next pass with cnt=9 yields rows 9 down to 4.
                    com1 = New OleDbCommand("select top 6 * from [Select top " & cnt & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & Replace(chnl, "'", "''") & "' order by autono ; ]. as t1 where Channel='" & Replace(chnl, "'", "''") & "' order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top 6 * from [Select top " & cnt & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "'  and  Channel='" & Replace(chnl, "'", "''") & "' order by autono ; ]. as t1 where Channel='" & Replace(chnl, "'", "''") & "' order by autono desc", con)
                End If

                dr1 = com1.ExecuteReader
                i = 0
                While dr1.Read
                    ' These are fixed column ordinals of Rechargetable, and every value is stored
                    ' as text.
                    UserName(i) = dr1.GetValue(20)
                    Service(i) = dr1.GetValue(4)
                    AutoNo(i) = dr1.GetValue(0)
                    MobileNo(i) = dr1.GetValue(21)
                    Amount(i) = dr1.GetValue(6)
                    status(i) = dr1.GetValue(8)
                    Balance(i) = dr1.GetValue(10)

                    i += 1
                End While
                ' The window qualifies only when both ends are Success and all four middle rows
                ' are Timeout.
                If status(0) = "Success" And status(5) = "Success" And (status(1) = "Timeout" And status(2) = "Timeout" And status(3) = "Timeout" And status(4) = "Timeout") Then
                    ' If the balance fell by the sum of all five newer amounts, every timeout consumed
                    ' its amount. Example: Balance(5)=1000 and amounts 100, 50, 50, 50, 50 give
                    ' Balance(0)=700.
                    balDrop = Balance(u) - Balance(0)
                    ' Amounts go through Val, while the balances in the subtraction above rely on
                    ' implicit string-to-number conversion.
                    amtSum = Val(Amount(0)) + Val(Amount(1)) + Val(Amount(2)) + Val(Amount(3)) + Val(Amount(4))
                    ASInAns = ASInAns + 1
                    If balDrop = amtSum Then
                        ' There are four slots, one per timeout row, with CopyArr(i) belonging to
                        ' row i+1.
                        Dim CopyArr(u - 2) As String
                        i = CopyArr.Length - 1
                        While i >= 0
                            If i = CopyArr.Length - 1 Then
                                ' Works backward from the oldest balance. In the example: 950, 900,
                                ' 850, 800.
                                CopyArr(i) = Balance(Balance.Length - 1) - Amount(i + 1)
                            Else
                                CopyArr(i) = CopyArr(i + 1) - Amount(i + 1)
                            End If
                            i = i - 1
                        End While
                        msg = "Really want to Change this Records TimeOut to Success?" & vbCrLf & vbCrLf
                        For q = 0 To CopyArr.Length - 1
                            msg = msg & AutoNo(q + 1) & " * " & MobileNo(q + 1) & " * " & _
                            Amount(q + 1) & " * " & status(q + 1) & " * " & Balance(q + 1) & vbCrLf & vbCrLf
                        Next
                        ansStr = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ansStr = vbYes Then
                            SFInAns = SFInAns + 1
                            For i = CopyArr.Length - 1 To 0 Step -1
                                ' Updates run from the oldest timeout to the newest, each with the
                                ' balance rebuilt for it.
                                Call UpdToSuccess(CopyArr(i), AutoNo(i + 1))
                            Next
                        End If
                    Else
                        ' Only the newest success moved the balance, so none of the timeouts consumed
                        ' anything and each keeps Balance(5).
                        If Balance(u) = Val(Balance(0)) + Val(Amount(0)) Then
                            ' Each of the four failed rows gets Balance(5) unchanged, because a
                            ' failed recharge leaves the balance where the older row left it.
                            Dim PrecArr(u - 2) As String
                            i = PrecArr.Length - 1
                            While i >= 0
                                If i = PrecArr.Length - 1 Then
                                    PrecArr(i) = Balance(Balance.Length - 1)
                                Else
                                    PrecArr(i) = PrecArr(i + 1)
                                End If
                                i = i - 1
                            End While
                            msg = "Really want to Change this Records TimeOut to Failed?" & vbCrLf & vbCrLf
                            For q = 0 To PrecArr.Length - 1
                                msg = msg & AutoNo(q + 1) & " * " & MobileNo(q + 1) & " * " & _
                                Amount(q + 1) & " * " & status(q + 1) & " * " & Balance(q + 1) & vbCrLf & vbCrLf
                            Next
                            ansStr = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If ansStr = vbYes Then
                                SFInAns = SFInAns + 1
                                For i = PrecArr.Length - 1 To 0 Step -1
                                    ' Each timeout row is passed to the refund call with its user,
                                    ' amount and a mobile*service*amount description, and is then
                                    ' marked failed with its carried balance.
                                    ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", Amount(i + 1), MobileNo(i + 1) + "*" + Service(i + 1) + "*" + Amount(i + 1), AutoNo(i + 1))
                                    UpdToFailed(PrecArr(i), AutoNo(i + 1), Amount(i + 1), chnl)
                                Next
                            End If
                        Else
                            ' This is the part of the balance drop not explained by the newest success,
                            ' left for some subset of the four timeouts. Example: Balance(5)=1000,
                            ' Balance(0)=800 and Amount(0)=100 leave 100.
                            sum = Val(Balance(u)) - (Val(Balance(0)) + Val(Amount(0)))
                            Dim ObjGetAns As New TestClass
                            ' Four amounts, rows 0 to 3 of Amount, are offered to MatchValue
                            ' against the unexplained drop. The result is read as one "S" or "F"
                            ' per timeout row, or "False" in its first entry when there is no
                            ' match.
                            GetAns = ObjGetAns.MatchValue(Amount, Amount.Length - 2, sum)

                            Dim CopyArr(GetAns.Length - 1) As String
                            If Not GetAns(0) = "False" Then
                                ' This counter rises as soon as a match is found, before the user
                                ' answers the dialog.
                                SFInAns = SFInAns + 1
                                ' Success rows step Balance down by their amount and failed rows carry
                                ' the previous value. Both chains start from the oldest row.
                                For i = GetAns.Length - 1 To 0 Step -1
                                    If GetAns(i).Equals("S") Then
                                        If i = GetAns.Length - 1 Then
                                            CopyArr(i) = Balance(Balance.Length - 1) - Amount(i + 1)
                                        Else
                                            CopyArr(i) = CopyArr(i + 1) - Amount(i + 1)
                                        End If

                                    End If
                                    If GetAns(i).Equals("F") Then
                                        If i = GetAns.Length - 1 Then
                                            ' A failed oldest timeout takes the balance of the row
                                            ' just older than it. When GetAns has four entries,
                                            ' this is Balance(5).
                                            CopyArr(i) = Balance(i + 2)
                                        Else
                                            CopyArr(i) = CopyArr(i + 1)
                                        End If
                                    End If
                                Next
                                If GetAns.Length - GetAns.Equals("F") Then
                                    msg = "Really want to Change this Records Timeout To Failed?" & vbCrLf & vbCrLf
                                    For q = 0 To GetAns.Length - 1
                                        If GetAns(q).Equals("F") Then
                                            msg = msg & AutoNo(q + 1) & " * " & MobileNo(q + 1) & " * " & _
                                            Amount(q + 1) & " * " & status(q + 1) & " * " & Balance(q + 1) & vbCrLf & vbCrLf
                                        End If
                                    Next
                                End If

                                If GetAns.Length - GetAns.Equals("S") Then

                                    ' This text is appended, so one dialog lists the rows to fail
                                    ' and then the rows to succeed.
                                    msg = msg & "Really want to Change this Records Timeout To Success?" & vbCrLf & vbCrLf
                                    For q = 0 To GetAns.Length - 1
                                        If GetAns(q).Equals("S") Then
                                            msg = msg & AutoNo(q + 1) & " * " & MobileNo(q + 1) & " * " & _
                                            Amount(q + 1) & " * " & status(q + 1) & " * " & Balance(q + 1) & vbCrLf & vbCrLf
                                        End If
                                    Next
                                End If
                                ansStr = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                If ansStr = vbYes Then
                                    ' Rows are processed from oldest to newest. "F" rows are
                                    ' refunded and failed, and every other row is set to success
                                    ' with its chain balance.
                                    For i = GetAns.Length - 1 To 0 Step -1
                                        If GetAns(i).Equals("F") Then
                                            ObjFunction.CreditDebitWithBalance("Dr", UserName(i + 1), "Refund", "", Amount(i + 1), MobileNo(i + 1) + "*" + Service(i + 1) + "*" + Amount(i + 1), AutoNo(i + 1))
                                            UpdToFailed(CopyArr(i), AutoNo(i + 1), Amount(i + 1), chnl)

                                        Else
                                            UpdToSuccess(CopyArr(i), AutoNo(i + 1))

                                        End If
                                    Next
                                End If
                            Else
                                ' The window matched the pattern, but no split of the timeouts
                                ' explains the balance drop.
                                NoTimeoutInAns = NoTimeoutInAns + 1
                            End If
                        End If
                    End If
                End If

                ' Lowering cnt drops the newest row from the next inner query, shifting the
                ' six-row window one row older.
                cnt = cnt - 1
            End If
        Next
        ' The summary reports matching windows, decisions found and windows left undecided.
        msg = "Auto Correction done for " & ASInAns & " Slots" & vbCrLf & vbCrLf
        msg = msg & "Decision Taken on " & SFInAns & " out of " & ASInAns & vbCrLf & vbCrLf
        msg = msg & "Decision Not Taken on " & NoTimeoutInAns & " out of " & ASInAns & ""
        MessageBox.Show(msg, "Auto Scan Done", MessageBoxButtons.OK)
        msg = ""
        ' ReadFolder runs after every scan, whatever was changed, and the function always returns
        ' True.
        Call ReadFolder()
        Return True


    End Function

End Class
