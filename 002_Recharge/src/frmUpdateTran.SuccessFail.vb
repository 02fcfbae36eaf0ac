' Moves checked rows of lsvinbox between the Success and Failed statuses and keeps the money
' figures in step with each change. Each row changed updates its status in rechargetable, posts a
' ledger entry through ObjFunction.CreditDebitWithBalance, adjusts the channel's ChannelBalance,
' then copies the new channel balance back onto the recharge row. The operations share the
' form-level no, chnl, com and con, which each row overwrites in turn. Each finishes by calling
' ReadFolder and clearing chkall, so the list is rebuilt and nothing stays checked.
Imports System.Data.OleDb

Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Failed to Success for every checked row, and also marks the row unread in notify, which the
    ''' WithOutNotify version does not.
    ''' </summary>
    Private Sub operationF2SWithNotify()
        Try
            Dim chkitms As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In chkitms
                ' Sub-item 1 is used as the autono key and sub-item 6 as the channel in every
                ' query below, so the list's column order must match these indexes.
                no = li.SubItems(1).Text
                chnl = li.SubItems(6).Text
                ' Text is converted to Integer here, so a non-numeric amount throws and lands in
                ' the Catch before any update for that row.
                Dim amnt As Integer = li.SubItems(5).Text
                Dim uname As String = li.SubItems(19).Text
                Dim status As String = li.SubItems(7).Text
                Dim mob As String = li.SubItems(2).Text
                Dim service As String = li.SubItems(3).Text
                ' LCase makes the match case-insensitive, so "FAILED" also qualifies; rows with
                ' any other status are skipped silently.
                If LCase(status) = "failed" Then
                    com = New OleDbCommand("update  rechargetable  set status='Success' where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("?", chnl)
                    com.ExecuteNonQuery()
                    ' The narration joins mobile, service and amount with "*". For example,
                    ' M, S and 50 give "M*S*50".
                    ObjFunction.CreditDebitWithBalance("Cr", uname, "Recharge", "", amnt, mob & "*" & service & "*" & amnt, no)
                    ' The amount is taken off the channel's balance. For example, a balance of 500
                    ' and an amount of 50 leave 450.
                    Dim comm_ As OleDbCommand = New OleDbCommand("update ChannelBalance set Balance = Balance  - " & amnt & " where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    comm_.ExecuteNonQuery()

                    comm_ = New OleDbCommand("select Balance from ChannelBalance where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    Dim MReader As OleDbDataReader = comm_.ExecuteReader
                    ' Stays 0 when the channel has no ChannelBalance row, and that 0 is then
                    ' written to the recharge row.
                    Dim balance As Object = 0
                    If MReader.Read Then
                        balance = MReader("Balance")
                    End If
                    MReader.Close()
                    ' Stores the balance as it stands after this row's change. Continuing the
                    ' example, 450 is written into this row's ChannelBalance.
                    comm_ = New OleDbCommand("update rechargetable set ChannelBalance = " & balance & "  where autono=" & no & " ", con)
                    comm_.ExecuteNonQuery()
                    ' Clears ReadMsg so the notification for this row counts as unread again.
                    com = New OleDbCommand("update notify set ReadMsg=False where autono=" & no & "", con)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already changed show their new status and are not changed again.
            ReadFolder()
        End Try
    End Sub

    Private Sub btnStoFwithOutNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoFwithOutNotify.Click
        Try
            ' The answer is compared with vbYes, so only a Yes runs the operation.
            Dim ch As String = MessageBox.Show("Do you really want to change status Success to Fail(ed)?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ch = vbYes Then
                operationS2FWithOutNotify()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of the Fail to Success flow: it passes "Dr" to the ledger and returns the amount
    ''' to the channel.
    ''' </summary>
    Private Sub operationS2FWithOutNotify()
        Try
            Dim chkitms As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In chkitms
                no = li.SubItems(1).Text
                chnl = li.SubItems(6).Text
                Dim amnt As Integer = li.SubItems(5).Text
                Dim uname As String = li.SubItems(19).Text
                Dim status As String = li.SubItems(7).Text
                Dim mob As String = li.SubItems(2).Text
                Dim service As String = li.SubItems(3).Text

                ' Only rows whose status is Success in any letter case are changed.
                If LCase(status) = "success" Then
                    com = New OleDbCommand("update  rechargetable  set status='Failed' where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("?", chnl)
                    com.ExecuteNonQuery()
                    ObjFunction.CreditDebitWithBalance("Dr", uname, "Recharge", "", amnt, mob & "*" & service & "*" & amnt, no)
                    ' A balance of 450 and an amount of 50 give 500 again, undoing the subtraction
                    ' made by the Fail to Success path.
                    Dim comm_ As OleDbCommand = New OleDbCommand("update ChannelBalance set Balance = Balance  + " & amnt & " where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    comm_.ExecuteNonQuery()
                    comm_ = New OleDbCommand("select Balance from ChannelBalance where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    Dim MReader As OleDbDataReader = comm_.ExecuteReader
                    Dim balance As Object = 0
                    If MReader.Read Then
                        balance = MReader("Balance")
                    End If
                    MReader.Close()
                    comm_ = New OleDbCommand("update rechargetable set ChannelBalance = " & balance & "  where autono=" & no & " ", con)
                    comm_.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already changed show their new status and are not changed again.
            ReadFolder()
        End Try
    End Sub

    Private Sub btnFtoSwithOutNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFtoSwithOutNotify.Click
        Try
            Dim ch As String = MessageBox.Show("Do you really want to change status Fail to Success?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ch = vbYes Then
                operationF2SWithOutNotify()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as operationF2SWithNotify but leaves the notify table untouched.
    ''' </summary>
    Private Sub operationF2SWithOutNotify()
        Try
            Dim chkitms As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In chkitms
                no = li.SubItems(1).Text
                chnl = li.SubItems(6).Text
                Dim amnt As Integer = li.SubItems(5).Text
                Dim uname As String = li.SubItems(19).Text
                Dim status As String = li.SubItems(7).Text
                Dim mob As String = li.SubItems(2).Text
                Dim service As String = li.SubItems(3).Text
                If LCase(status) = "failed" Then
                    com = New OleDbCommand("update  rechargetable  set status='Success' where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("?", chnl)
                    com.ExecuteNonQuery()
                    ObjFunction.CreditDebitWithBalance("Cr", uname, "Recharge", "", amnt, mob & "*" & service & "*" & amnt, no)
                    Dim comm_ As OleDbCommand = New OleDbCommand("update ChannelBalance set Balance = Balance  - " & amnt & " where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    comm_.ExecuteNonQuery()
                    comm_ = New OleDbCommand("select Balance from ChannelBalance where ChannelId = ?", con)
                    comm_.Parameters.AddWithValue("?", chnl)
                    Dim MReader As OleDbDataReader = comm_.ExecuteReader
                    Dim balance As Object = 0
                    If MReader.Read Then
                        balance = MReader("Balance")
                    End If
                    MReader.Close()
                    comm_ = New OleDbCommand("update rechargetable set ChannelBalance = " & balance & "  where autono=" & no & " ", con)
                    comm_.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already changed show their new status and are not changed again.
            ReadFolder()
        End Try
    End Sub

    ''' <summary>
    ''' Copies one checked row's mobile number and amount into MainForm's search boxes and opens its
    ''' "Srch" tab.
    ''' </summary>
    Private Sub SrchInbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SrchInbox.Click
        Dim count As Integer = 0
        ' Checked rows are counted first because the search takes exactly one row; zero or more
        ' than one only shows a message.
        For i = 0 To lsvinbox.Items.Count - 1
            If lsvinbox.Items(i).Checked = True Then
                count = count + 1
            End If
        Next
        If count = 0 Then
            MsgBox("Please Select atleast one record to Search In Inbox.")
        ElseIf count > 1 Then
            MsgBox("You can not select more then one record.")
        ElseIf count = 1 Then
            Dim Mno As String = ""
            Dim amount As String = ""
            Dim chkitms As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            ' With exactly one checked item, this loop runs once.
            For Each li In chkitms
                amount = li.SubItems(5).Text
                Mno = li.SubItems(2).Text
            Next
            MainForm.txtSrchMob.Text = Mno
            MainForm.txtSrchAmnt.Text = amount
            MainForm.TabControl1.Show()
            MainForm.TabControl1.SelectTab("Srch")
        End If
        ' Runs whatever the count was, so the list is reloaded and the check-all box cleared even
        ' after an error message.
        ReadFolder()
        chkall.Checked = False
    End Sub
End Class
