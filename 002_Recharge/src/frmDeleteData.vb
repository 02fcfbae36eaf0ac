''' <summary>
''' Deletes records from five tables through the shared connection con: every row when chkAll is
''' checked, otherwise only rows dated on or before the date in txtdate. btnDelete_Click asks for
''' confirmation, then calls Recharge, Notify, Credit, Debit and Inbox for each checked box, always
''' in that order. In date mode each routine stores the number of rows it is about to remove in its
''' own counter field, sets flag once a delete has run, or sets ChkDate when no date was given.
''' Notify has no date filter of its own: it deletes by the AutoNo that Recharge stores, so it
''' depends on Recharge running earlier in the same click. At the end the click builds one summary
''' from the counters and resets every field and checkbox.
''' </summary>
Public Class frmDeleteData
    Dim com1 As OleDb.OleDbCommand
    Dim MsgStatus As String
    Dim dr1 As OleDb.OleDbDataReader
    ''' <summary>
    ''' Highest AutoNo among recharge rows at or before the chosen date, set by Recharge and read by
    ''' Notify; it stays 0 when Recharge found no rows or did not run in this click.
    ''' </summary>
    Dim AutoNo As Integer
    ''' <summary>
    ''' Counts are taken just before each date-wise delete and stay 0 for whole-table deletes.
    ''' </summary>
    Dim RchCnt As Integer
    Dim InbCnt As Integer
    Dim CrCnt As Integer
    Dim DrCnt As Integer
    Dim CrDrCnt As Integer
    Dim NotiCnt As Integer
    ''' <summary>
    ''' True once any delete has run in the current click; the summary message is shown only when it
    ''' is set.
    ''' </summary>
    Dim flag As Boolean
    ''' <summary>
    ''' Set by any routine that reached the date-wise branch with txtdate empty, so the date prompt
    ''' appears once after all routines instead of once per table.
    ''' </summary>
    Dim ChkDate As Boolean
    Private Sub dp1_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp1.CloseUp, dp1.ValueChanged, dp1.DropDown
        ' A date is only taken once the calendar is opened (Mono raises DropDown but never CloseUp),
        ' then the day picked in it. Until then txtdate stays empty and date-wise deletes ask for a date.
        txtdate.Text = dp1.Value.ToShortDateString
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim iReturn As String

        If chkInbox.Checked = True Or chkRchgre.Checked = True Or chkCredit.Checked = True Or chkDebit.Checked = True Or ChkNotify.Checked = True Then
            ' A typed date that is not a date stops the click before anything is deleted.
            If txtdate.Text <> "" And Not IsDate(txtdate.Text) Then
                MsgBox("Enter a valid Date.", , "Enter Details")
                Exit Sub
            End If
            iReturn = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Reset on each click so that deletions from an earlier click cannot produce a summary
            ' for this one.
            flag = False
            If iReturn = DialogResult.Yes Then
                ' Recharge must come before Notify, because Notify deletes by the AutoNo this call
                ' stores.
                If chkRchgre.Checked = True Then
                    Recharge()
                End If
               
                ' If Recharge was not checked, AutoNo is still 0 and Notify reports no data even
                ' when a date is set.
                If ChkNotify.Checked = True Then
                    Notify()
                End If
                If chkCredit.Checked = True Then
                    Credit()
                End If
                If chkDebit.Checked = True Then
                    Debit()
                End If
                If chkInbox.Checked = True Then
                    Inbox()
                End If
                If ChkDate = True Then
                    MsgBox("Please Select Date to Delete Records.")
                End If
                ' Only non-zero counts are listed; the first line assigns MsgStatus rather than
                ' appending to it.
                If flag = True Then
                    If RchCnt <> 0 Then
                        MsgStatus = RchCnt & " records deleted from RechargeTable." & vbCrLf
                    End If
                    If NotiCnt <> 0 Then
                        MsgStatus = MsgStatus & NotiCnt & " records deleted from NotifyTable." & vbCrLf
                    End If
                    If CrCnt <> 0 Then
                        MsgStatus = MsgStatus & CrCnt & " records deleted from CreditTable." & vbCrLf
                    End If
                    If DrCnt <> 0 Then
                        MsgStatus = MsgStatus & DrCnt & " records deleted from DebitTable." & vbCrLf
                    End If
                    If InbCnt <> 0 Then
                        MsgStatus = MsgStatus & InbCnt & " records deleted from InboxTable." & vbCrLf
                    End If
                    ' Whole-table mode took no counts, so a plain message replaces the list.
                    If chkAll.Checked Then
                        MsgBox("Records Deleted")
                    Else
                        MsgBox(MsgStatus)
                    End If
                End If
            End If
        End If
        ' This reset runs on every click, whether or not it was confirmed, so the boxes and the
        ' date must be chosen again for each delete; unchecking chkAll also re-enables the date
        ' controls through its CheckedChanged handler.
        chkRchgre.Checked = False
        ChkNotify.Checked = False
        chkInbox.Checked = False
        chkAll.Checked = False
        chkCredit.Checked = False
        chkDebit.Checked = False
        txtdate.Text = ""
        RchCnt = 0
        InbCnt = 0
        CrCnt = 0
        DrCnt = 0
        NotiCnt = 0
        AutoNo = 0
        MsgStatus = ""
        ChkDate = False
    End Sub
    Public Sub Notify()
        ' The whole-table path deletes every Notify row without counting, whatever AutoNo holds.
        If chkAll.Checked = True Then
            com1 = New OleDb.OleDbCommand("delete from Notify", con)
            com1.ExecuteNonQuery()
            flag = True
        Else
            If txtdate.Text <> "" Then
                ' Example: if the recharge rows up to the chosen date have a highest AutoNo of 12,
                ' every Notify row with AutoNo 12 or lower is counted and deleted, whatever its
                ' own date.
                If AutoNo <> 0 Then
                    com1 = New OleDb.OleDbCommand("select count(*) as cntt from Notify where AutoNo<=" & AutoNo & "", con)
                    dr1 = com1.ExecuteReader()
                    If dr1.Read Then
                        NotiCnt = dr1.Item("cntt")
                    End If
                    dr1.Close()
                    com1 = New OleDb.OleDbCommand("delete from Notify where AutoNo<=" & AutoNo & "", con)
                    com1.ExecuteNonQuery()
                    flag = True
                Else
                    MsgBox("No Data to delete on Selected Date")
                End If

            Else
                ChkDate = True
            End If
        End If
    End Sub
    Public Sub Recharge()
        If chkAll.Checked = True Then
            com1 = New OleDb.OleDbCommand("delete from rechargetable ", con)
            com1.ExecuteNonQuery()
            flag = True
        Else
            If txtdate.Text <> "" Then

                com1 = New OleDb.OleDbCommand("select count(*) as cntt from rechargetable where CurTime<=? ", con)
                ' btnDelete_Click has checked that txtdate holds a date. A date with no time
                ' becomes midnight, so later rows on that same day are kept.
                com1.Parameters.AddWithValue("@CurTime", CDate(txtdate.Text))
                dr1 = com1.ExecuteReader()
                If dr1.Read Then
                    RchCnt = dr1.Item("cntt")
                End If
                dr1.Close()

                ' The maximum is read before the delete below, while the rows still exist; with no
                ' matching rows, max returns null, whose ToString is empty, so AutoNo stays 0 and
                ' the delete is skipped.
                com1 = New OleDb.OleDbCommand("select max(AutoNo) as Auto from rechargetable where CurTime<= ? ", con)
                com1.Parameters.AddWithValue("@CurTime", CDate(txtdate.Text))
                dr1 = com1.ExecuteReader()
                If dr1.Read Then
                    If dr1.Item("Auto").ToString <> "" Then
                        AutoNo = dr1.Item("Auto")
                        com1 = New OleDb.OleDbCommand("delete from rechargetable where CurTime<=? ", con)
                        com1.Parameters.AddWithValue("@CurTime", CDate(txtdate.Text))
                        com1.ExecuteNonQuery()
                        flag = True
                    Else
                        MsgBox("No Data to delete on Selected Date")
                    End If
                End If
                dr1.Close()
               
            Else
                ChkDate = True
            End If
        End If
    End Sub
    Public Sub Credit()
        If chkAll.Checked = True Then
            com1 = New OleDb.OleDbCommand("delete from CreditDetail ", con)
            com1.ExecuteNonQuery()
            flag = True
        Else
            If txtdate.Text <> "" Then


                ' Unlike Recharge, this runs the delete and sets flag even when the count is 0, so
                ' it never shows a no-data message.
                com1 = New OleDb.OleDbCommand("select count(*) as cntt from CreditDetail where CreatedDate<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDate", CDate(txtdate.Text))
                dr1 = com1.ExecuteReader()
                If dr1.Read Then
                    CrCnt = dr1.Item("cntt")
                End If
                dr1.Close()

                com1 = New OleDb.OleDbCommand("delete from CreditDetail where CreatedDate<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDate", CDate(txtdate.Text))
                com1.ExecuteNonQuery()
                flag = True
            Else
                ChkDate = True
            End If
        End If
    End Sub
    Public Sub Debit()
        If chkAll.Checked = True Then
            com1 = New OleDb.OleDbCommand("delete from DebitDetail ", con)
            com1.ExecuteNonQuery()
            flag = True
        Else
            If txtdate.Text <> "" Then


                ' Follows the same count-then-delete steps as Credit, filtered on
                ' DebitDetail.CreatedDate.
                com1 = New OleDb.OleDbCommand("select count(*) as cntt from DebitDetail where CreatedDate<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDate", CDate(txtdate.Text))
                dr1 = com1.ExecuteReader()
                If dr1.Read Then
                    DrCnt = dr1.Item("cntt")
                End If
                dr1.Close()

                com1 = New OleDb.OleDbCommand("delete from DebitDetail where CreatedDate<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDate", CDate(txtdate.Text))
                com1.ExecuteNonQuery()
                flag = True
            Else
                ChkDate = True
            End If
        End If
    End Sub
    Public Sub Inbox()
        
        If chkAll.Checked = True Then
            com1 = New OleDb.OleDbCommand("delete from Received ", con)
            com1.ExecuteNonQuery()
            flag = True
        Else
            If txtdate.Text <> "" Then


                ' Follows the same count-then-delete steps, filtered on Received.CreatedDtTime;
                ' InbCnt is read before the delete and feeds the InboxTable line of the summary.
                com1 = New OleDb.OleDbCommand("select count(*) as cntt from Received where CreatedDtTime<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDtTime", CDate(txtdate.Text))
                dr1 = com1.ExecuteReader()
                If dr1.Read Then
                    InbCnt = dr1.Item("cntt")
                End If
                dr1.Close()

                com1 = New OleDb.OleDbCommand("delete from Received where CreatedDtTime<=? ", con)
                com1.Parameters.AddWithValue("@CreatedDtTime", CDate(txtdate.Text))
                com1.ExecuteNonQuery()
                flag = True
            Else
                ChkDate = True
            End If
        End If
       
    End Sub

    Private Sub frmDeleteData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        flag = False
        ChkDate = False
        dp1.Value = Now()
        ' txtdate is cleared after dp1.Value is set, because a change of Value runs dp1_CloseUp
        ' and fills txtdate; the form therefore opens with no date chosen.
        txtdate.Text = ""
        RchCnt = 0
        InbCnt = 0
        CrCnt = 0
        DrCnt = 0
        NotiCnt = 0
        AutoNo = 0
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Whole-table mode ignores the date, so the date controls are cleared and disabled while
    ''' chkAll is checked.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            txtdate.Text = ""
            txtdate.Enabled = False
            dp1.Enabled = False
        Else
            txtdate.Enabled = True
            dp1.Enabled = True
        End If
    End Sub
End Class
