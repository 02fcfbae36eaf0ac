' Reconciles today's recharge rows for one channel by checking the recorded SIM balances against
' the amounts, and lets the operator move checked InProcess rows to Failed or Success by hand.
' DynamicDisplay slides a window of DisplayRows+1 rows backward through today's rows. When a
' window's statuses agree, it uses the balance gap to decide which middle rows succeeded or
' failed, asks for confirmation in a message box, and then calls UpdToSuccess, or posts a refund
' through ObjFunction.CreditDebitWithBalance before UpdToFailed. The two button handlers ask for
' confirmation first and then run a bulk update over lsvinbox.CheckedItems, storing each row's
' autono in the shared no field. A completed update pass reloads the list through ReadFolder.
Imports System.Data.OleDb
Imports System.Windows.Forms.ListView
Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

#Region "Declare Variable "
#End Region


    ''' <summary>
    ''' Returns True after every window has been processed and the summary has been shown.
    ''' DisplayRows must be integer text, because CInt throws on anything else.
    ''' </summary>
    Public Function DynamicDisplay(ByVal channelId As String, ByVal DisplayRows As String)
        Dim resulttable As String
        ' This local no hides the class field of the same name, so the counting here
        ' does not touch the no used by the in-process buttons.
        Dim i, j, no, count As Integer
        count = 0
        Dim Taken, Cnt As Integer
        Taken = 0
        Cnt = 0
        Dim msg, failedMsg, slots(), successBals() As String
        ' Dim x(Limit) gives Limit+1 slots (0 to Limit), matching the top Limit+1 rows read into each
        ' window.
        Dim Limit As Integer = CInt(DisplayRows)
        Dim Amnt(Limit) As String
        Dim status(Limit), dbCBalance(Limit) As String
        Dim UserName(Limit), Service(Limit) As String
        Dim MobileNo(Limit), Autoid(Limit) As String
        ' Doubling single quotes keeps a channel id that contains an apostrophe inside the SQL
        ' string literal.
        Dim sqlChnl As String = Replace(channelId, "'", "''")
        ' Today's rows are matched by comparing Format(curtime, 'Short Date') with Now.Date
        ' converted to text, so both sides depend on the same short-date format.
        com = New OleDbCommand("select count(*) as cnt from rechargetable where channel='" & sqlChnl & "' and Format (curtime, 'Short Date') ='" & Now.Date & "'", con)
        dr = com.ExecuteReader

        If dr.Read = True Then
            ' no starts as today's row count for this channel and sets the newest row the first
            ' window reaches.
            no = dr("cnt")
        End If

        ' The For bound is fixed at entry. Since no is decremented at the end of each pass, later
        ' passes ask for an earlier window, and once no is 2 or less the pass does nothing.
        For i = 0 To no - 1
            If no > 2 Then
                ' Both branches build the same text, so the rows a pass reads depend only on the
                ' current no. Example: with 10 rows today and Limit=3, the first pass reads
                ' today's rows 7 to 10, the next reads 6 to 9, and so on until no falls to 2.
                If i = 0 Then
                    ' The inner query takes today's first no rows by autono, and the outer one
                    ' keeps the last Limit+1 of them in descending order. Index 0 is therefore the
                    ' newest row and index Limit the oldest.
                    com1 = New OleDbCommand("select top " & Limit + 1 & " * from [Select top " & no & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & sqlChnl & "' order by autono ; ]. as t1 where Channel='" & sqlChnl & "' order by autono desc", con)
                Else
                    com1 = New OleDbCommand("select top " & Limit + 1 & " * from [Select top " & no & " * from Rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and  Channel='" & sqlChnl & "' order by autono ; ]. as t1 where Channel='" & sqlChnl & "' order by autono desc", con)
                End If

                dr1 = com1.ExecuteReader
                ' The arrays are declared once before the loop, so each pass overwrites them
                ' starting at index 0.
                Dim m As Integer = 0
                ' Reads by column position (0 autono, 4 service, 6 amount, 8 status, 10 SIM
                ' balance, 20 user name, 21 mobile). Changing the table's column order changes
                ' what lands in each array.
                While dr1.Read
                    UserName(m) = dr1.GetValue(20)
                    Service(m) = dr1.GetValue(4)
                    Autoid(m) = dr1.GetValue(0)
                    MobileNo(m) = dr1.GetValue(21)
                    Amnt(m) = dr1.GetValue(6)
                    status(m) = dr1.GetValue(8)
                    dbCBalance(m) = dr1.GetValue(10)
                    m += 1
                End While
                ' Only a window whose statuses agree is reconciled. Any other window leaves count,
                ' Taken and Cnt unchanged and only moves no back.
                Dim reply As String = CheckStatus(status)
                'It check whether all value in array is same
                If reply = True Then
                    ' b is the balance drop from the oldest row to the newest, and the subtraction
                    ' converts the strings to numbers. Example: oldest 1000 and newest 850 give
                    ' b=150.
                    Dim b As Integer = dbCBalance(Limit) - dbCBalance(0)

                    ' When GetAmnt's result for the window's amounts equals b, every middle row is
                    ' treated as a success.
                    Dim c As Integer = GetAmnt(Amnt)
                    count += 1
                    'compare last balance - first balance with first amnt + all Responseduration
                    If (b = c) Then
                        'IMPORTANT ' this for loops for updating only last two all records other remaining record
                        ReDim successBals(Limit - 2)

                        ' Walks from the oldest row toward the newest, taking each amount off the
                        ' balance before it. Example with Limit=3: balance(3)=1000, Amnt(2)=100,
                        ' Amnt(1)=50 gives successBals(1)=900 and successBals(0)=850.
                        For j = successBals.Length - 1 To 0 Step -1
                            If j = successBals.Length - 1 Then
                                ' Only rows 1 to Limit-1 get a new balance. The newest (0) and oldest
                                ' (Limit) rows are the fixed ends of the comparison and are not
                                ' updated.
                                successBals(j) = dbCBalance(dbCBalance.Length - 1) - Amnt(j + 1)
                            Else
                                ' Each newer row's balance is the balance of the row just older
                                ' than it, less this row's amount.
                                successBals(j) = successBals(j + 1) - Amnt(j + 1)
                            End If
                        Next

                        msg = "Really want to Change this Records TimeOut to Success?" & vbCrLf _
                            & vbCrLf

                        ' The prompt lists rows 1 to Limit-1 as autono * mobile * amount * status
                        ' * balance. The balance shown is the stored one, not the new value in
                        ' successBals.
                        For j = 0 To successBals.Length - 1
                            msg += Autoid(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & status(j + 1) & " * " & dbCBalance(j + 1) & vbCrLf _
                            & vbCrLf
                        Next


                        ans = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = vbYes Then
                            'This set the value as a success in Slots
                            For j = successBals.Length - 1 To 0 Step -1
                                ' Updates run from the oldest middle row to the newest, and
                                ' successBals(j) is written to row j+1.
                                UpdToSuccess(successBals(j), Autoid(j + 1))
                            Next
                            ' Taken rises by one for each accepted window, not for each row.
                            Taken += 1
                        End If

                    ElseIf (dbCBalance(Limit) = Val(dbCBalance(0)) + Val(Amnt(0))) Then
                        ' This branch runs when the oldest balance equals the newest balance plus
                        ' the newest amount, so only the newest row took money. Example: 1000 =
                        ' 900 + 100. Every middle row then keeps the oldest balance, so slots
                        ' holds one repeated value.
                        ReDim slots(Limit - 2)
                        For j = slots.Length - 1 To 0 Step -1
                            If j = slots.Length - 1 Then
                                slots(j) = dbCBalance(dbCBalance.Length - 1)
                            Else
                                slots(j) = slots(j + 1)
                            End If
                        Next

                        failedMsg = "Really want to Change this Records TimeOut to Failed?" & vbCrLf _
                        & vbCrLf
                        For j = 0 To slots.Length - 1
                            failedMsg += Autoid(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & status(j + 1) & " * " & dbCBalance(j + 1) & vbCrLf _
                            & vbCrLf
                        Next


                        ans = MessageBox.Show(failedMsg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = vbYes Then
                            ' sets the value as a failled 
                            Taken += 1
                            For j = slots.Length - 1 To 0 Step -1
                                ' Each failed row is refunded to its user as a Dr entry of type
                                ' Refund, and only then is UpdToFailed called for the same autono.
                                ObjFunction.CreditDebitWithBalance("Dr", UserName(j + 1), "Refund", "", Amnt(j + 1), MobileNo(j + 1) & "*" & Service(j + 1) & "*" & Amnt(j + 1), Autoid(j + 1))
                                UpdToFailed(slots(j), Autoid(j + 1), Amnt(j + 1), channelId)

                            Next

                        End If

                    Else
                        '---- Calculated Difference between last Balance - First Balance +First Amount
                        sum = Val(dbCBalance(Limit)) - (Val(dbCBalance(0)) + Val(Amnt(0)))

                        '---- Used To find sequence of failed and success transactions
                        Dim matcher As New TestClass

                        '---- Function that prepare the sequence of failed and success transactions and 
                        '     also copy them in Original balance Array
                        GetAns = matcher.MatchValue(Amnt, Amnt.Length - 2, sum)

                        ' GetAns holds "S" or "F" for each middle row, or "False" in its first
                        ' entry when MatchValue found no split. ans1 collects the new balance for
                        ' each entry.
                        Dim ans1(GetAns.Length - 1) As String

                        ' In this branch Taken is raised before the prompt, so the window is
                        ' counted even if the operator answers No.
                        If GetAns(0) <> "False" Then
                            Taken += 1
                            ' Walking from the oldest middle row, an S row takes its amount off
                            ' the balance before it and an F row keeps that balance. Example:
                            ' oldest balance 1000, oldest middle row F with 50, next row S with
                            ' 100 gives 1000, then 900.
                            For j = GetAns.Length - 1 To 0 Step -1
                                If GetAns(j).Equals("S") Then
                                    If j = GetAns.Length - 1 Then
                                        ans1(j) = dbCBalance(dbCBalance.Length - 1) - Amnt(j + 1)
                                    Else
                                        ans1(j) = ans1(j + 1) - Amnt(j + 1)
                                    End If
                                End If

                                If GetAns(j).Equals("F") Then
                                    If j = GetAns.Length - 1 Then
                                        ' An F in the oldest middle position takes its balance
                                        ' from dbCBalance(j+2), the row just older than row j+1.
                                        ans1(j) = dbCBalance(j + 2)
                                    Else
                                        ans1(j) = ans1(j + 1)
                                    End If
                                End If
                            Next

                            If GetAns.Length <> 1.Equals("F") Then
                                ' msg is started afresh here, so text from an earlier window is
                                ' dropped, and the Success list below is appended after the Failed
                                ' list.
                                msg = "Really want to Change this Records Timeout To Failed?" & vbCrLf _
                                             & vbCrLf
                                For j = 0 To GetAns.Length - 1
                                    If GetAns(j).Equals("F") Then
                                        msg += Autoid(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & status(j + 1) & " * " & dbCBalance(j + 1) & vbCrLf _
                                          & vbCrLf
                                    End If
                                Next
                            End If

                            If GetAns.Length <> 1.Equals("S") Then
                                msg = msg & "Really want to Change this Records Timeout To Success?" & vbCrLf _
                                             & vbCrLf
                                For j = 0 To GetAns.Length - 1
                                    If GetAns(j).Equals("S") Then
                                        msg += Autoid(j + 1) & " * " & MobileNo(j + 1) & " * " & Amnt(j + 1) & " * " & status(j + 1) & " * " & dbCBalance(j + 1) & vbCrLf _
                                          & vbCrLf
                                    End If
                                Next
                            End If

                            ' A single Yes applies all of the window's listed Failed and Success
                            ' changes together.
                            ans = MessageBox.Show(msg, "Update Record", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If ans = vbYes Then
                                ' F rows get the same refund-then-UpdToFailed sequence as the
                                ' failed branch, and S rows are written with their ans1 balance.
                                For j = GetAns.Length - 1 To 0 Step -1
                                    If GetAns(j).Equals("F") Then
                                        ObjFunction.CreditDebitWithBalance("Dr", UserName(j + 1), "Refund", "", Amnt(j + 1), MobileNo(j + 1) & "*" & Service(j + 1) & "*" & Amnt(j + 1), Autoid(j + 1))
                                        UpdToFailed(ans1(j), Autoid(j + 1), Amnt(j + 1), channelId)
                                    Else
                                        UpdToSuccess(ans1(j), Autoid(j + 1))
                                    End If
                                Next
                            End If

                        Else
                            ' Cnt counts the windows where MatchValue returned "False".
                            Cnt += 1
                        End If
                    End If
                End If
                ' Moving no back by one makes the next pass read a window one row earlier,
                ' overlapping the current window in all but one row.
                no -= 1
            End If
        Next
        ' count is the number of windows whose statuses all matched. Taken and Cnt split those
        ' into decided and undecided, and declining a prompt adds to neither.
        resulttable = "Auto Correction done for " & count & " Slots" & vbCrLf & vbCrLf & "Decision Taken on " & Taken & " out of " & count & vbCrLf & vbCrLf & "Decision Not Taken on " & Cnt & " out of " & count & ""
        MessageBox.Show(resulttable, "Auto Scan Done", MessageBoxButtons.OK)
        ' Reloads the list so that it shows the statuses changed above.
        ReadFolder()
        resulttable = ""
        Return True
    End Function

    ''' <summary>
    ''' Checking a row highlights it and writes its sub-item texts into txtmessage, joined by ";   "
    ''' and skipping any sub-item that is a single space. Unchecking clears the box and restores the
    ''' colours, so txtmessage reflects only the row last checked.
    ''' </summary>
    Private Sub lsvinbox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvinbox.ItemChecked
        Dim msg As String
        Dim i As Integer
        If lsvinbox.Items.Item(e.Item.Index).Checked = True Then
            lsvinbox.Items.Item(e.Item.Index).BackColor = Color.Navy
            lsvinbox.Items.Item(e.Item.Index).ForeColor = Color.AntiqueWhite
            For i = 0 To lsvinbox.Items(e.Item.Index).SubItems.Count - 1
                If i = 1 Then
                    ' Sub-item 1 is not added. Instead, the semicolons collected so far are
                    ' removed. Example: sub-items "A", "12" and "98" give "A   " after this step
                    ' and "A   98;   " at the end.
                    msg = msg.Replace(";", "")
                ElseIf lsvinbox.Items(e.Item.Index).SubItems(i).Text = " " Then

                Else
                    msg = msg + lsvinbox.Items(e.Item.Index).SubItems(i).Text + ";   "
                End If
            Next
            txtmessage.Text = msg
        Else
            txtmessage.Text = ""
            lsvinbox.Items.Item(e.Item.Index).BackColor = Color.White
            lsvinbox.Items.Item(e.Item.Index).ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' The question is asked before any change is made. An exception raised here is dropped
    ''' silently, while operationInProcessFailed reports its own exceptions.
    ''' </summary>
    Private Sub btnInProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInProcess.Click
        Dim ans As String
        Try
            ans = MessageBox.Show("Do you really want to change status to Failed(s)?", "Failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operationInProcessFailed()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub operationInProcessFailed()
        Try
            Dim items As CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In items
                ' This writes the class field no, which OperationInprocessToSuccess also writes.
                ' The autono comes from sub-item 1.
                no = CInt(li.SubItems(1).Text)
                Dim status As String = li.SubItems(7).Text
                ' This status check ignores case, unlike the Success path, which requires exactly
                ' "InProcess".
                If LCase(status) = LCase("InProcess") Then
                    ' Only the status changes on this path; no refund or channel balance update is
                    ' made.
                    com = New OleDbCommand("update  rechargetable  set status='" & "Failed" &
                                           "' where  autono=" & no, con)
                    com.ExecuteNonQuery()

                    ' After each status change a notify row is added for this autono.
                    com = New OleDbCommand("insert into notify values (" & no & ", false, '',false)", con)
                    com.ExecuteNonQuery()

                End If
            Next
            ' This reload runs only when every checked row is processed without an exception.
            ' After an exception, the rows already updated stay Failed and only the message is
            ' shown.
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnInpToSuccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInpToSuccess.Click
        Dim ans As String
        Try
            ans = MessageBox.Show("Do you really want to change status to Success(s)?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                OperationInprocessToSuccess()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For each checked InProcess row, marks it Success, records the request and response
    ''' durations, credits the operator, lowers the channel balance and stores the new balance in
    ''' the row, then adds a notify row.
    ''' </summary>
    Private Sub OperationInprocessToSuccess()
        Dim channelName As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Try
            Dim str As Object = ""
            Dim items As CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In items
                no = CInt(li.SubItems(1).Text)
                chnl = CStr(li.SubItems(6).Text)
                ' These sub-item positions follow the list's columns, not the database column
                ' positions used in DynamicDisplay. CInt throws on amount text that is not an
                ' integer, which ends the loop in the Catch.
                Dim amnt As Integer = CInt(li.SubItems(5).Text)
                Dim OperatorId As String = CStr(li.SubItems(19).Text)
                Dim status As String = li.SubItems(7).Text
                Dim mno As String = li.SubItems(2).Text
                Dim service As String = li.SubItems(3).Text
                Dim SimOrSMS As String = li.SubItems(20).Text
                Dim SendSMS As String = li.SubItems(21).Text
                Dim SMSNo As String = li.SubItems(22).Text
                Dim requestdur As Object = li.SubItems(12).Text
                Dim responsedur As Object = li.SubItems(18).Text
                ' Durations are the seconds from the times in sub-items 12 and 18 up to now.
                ' DateDiff converts the text to a date, so unreadable text throws.
                Dim reqdur As Object = DateDiff(DateInterval.Second, requestdur, Now)
                Dim respdur As Object = DateDiff(DateInterval.Second, responsedur, Now)
                ' Unlike the Failed path, this check is case-sensitive.
                If status = "InProcess" Then
                    channelName = chnl
                    status = "Success"
                    ' Rows whose SimOrSMS is "Sim" get only SimOrSMS and channel as parameters,
                    ' while all other rows also write sendsms and smsto.
                    If SimOrSMS = "Sim" Then
                        cmd = New OleDbCommand("update RechargeTable SET SimOrSMS = ?, channel=?,Status='" & status & "',SimTransId ='" & str & "',ResponseDuration='" & respdur & "',RequestDuration='" & reqdur & "'  where AutoNo=" & no & " ", con)
                        ' OleDb binds ? parameters by position, so the AddWithValue calls must
                        ' follow the order of the ? marks in the SQL; the names are not matched.
                        cmd.Parameters.AddWithValue("@SimOrSMS", SimOrSMS)
                        cmd.Parameters.AddWithValue("@channel", channelName)
                        cmd.ExecuteNonQuery()
                    Else
                        cmd = New OleDbCommand("update RechargeTable SET SimOrSMS = ? , sendsms=?,smsto=?,channel=?,status='" & status & "',SimTransId ='" & str & "',ResponseDuration='" & respdur & "',RequestDuration='" & reqdur & "' where autono=" & no & " ", con)
                        cmd.Parameters.AddWithValue("@SimOrSMS", SimOrSMS)
                        cmd.Parameters.AddWithValue("@sendsms", SendSMS)
                        cmd.Parameters.AddWithValue("@smsto", SMSNo)
                        cmd.Parameters.AddWithValue("@channel", channelName)
                        cmd.ExecuteNonQuery()
                    End If

                    ' The credit uses the operator id from sub-item 19 with type Recharge, and the
                    ' row's autono as the reference.
                    ObjFunction.CreditDebitWithBalance("Cr", OperatorId, "Recharge", "", amnt, mno & "*" & service & "*" & amnt, no)

                    ' The balance is lowered in the database and then read back rather than
                    ' computed here, so the row records the channel balance after this charge.
                    cmd = New OleDbCommand("update ChannelBalance set Balance = Balance  - " & amnt & " where ChannelId = ?", con)
                    cmd.Parameters.AddWithValue("@ChannelId", channelName)
                    cmd.ExecuteNonQuery()

                    cmd = New OleDbCommand("select Balance from ChannelBalance where ChannelId = ?", con)
                    cmd.Parameters.AddWithValue("@ChannelId", channelName)
                    reader = cmd.ExecuteReader
                    ' If no ChannelBalance row matches the channel, Balance stays 0 and that 0 is
                    ' written to the recharge row.
                    Dim Balance As Object = 0
                    If reader.Read = True Then
                        Balance = reader("Balance")
                    End If

                    cmd = New OleDbCommand("update rechargetable set ChannelBalance = " & Balance & "  where autono=" & no & " ", con)
                    cmd.ExecuteNonQuery()

                    ' As on the Failed path, every status change here is followed by a notify row
                    ' for the same autono.
                    com = New OleDbCommand("insert into notify values (" & no & ", false, '',false)", con)
                    com.ExecuteNonQuery()

                End If

            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already charged show as Success and are not charged again.
            ReadFolder()
        End Try
    End Sub
End Class
