Imports System.Data.OleDb
Public Class frmCouponEntryDetails
    ''' <summary>
    ''' SQL text that ReadFolder runs. The load, search, cancel and all-records handlers replace it,
    ''' and the delete and status updates reload with it, so the list keeps whatever filter was last
    ''' chosen.
    ''' </summary>
    Dim query As String
    Dim expquery As String
    ''' <summary>
    ''' Reader column index used by ReadFolder as it copies fields 0 to 10 into each row.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Auto number of the row being deleted or updated, converted from the list cell text.
    ''' </summary>
    Dim no As Integer
    Dim col As ColumnHeader
    ''' <summary>
    ''' Shared current list item; it is also the loop variable of the For Each loops over checked or
    ''' all items.
    ''' </summary>
    Dim li As ListViewItem
    ''' <summary>
    ''' Set once cmdsearch has appended a condition, so the next condition is joined with " and ".
    ''' </summary>
    Dim flag As Boolean
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader

    Private Sub frmCouponEntryDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default view: coupons whose CDateTime, formatted as a short date, matches today's date
        ' text, plus every coupon still UnUsed whatever its date. Newest auto numbers come first.
        query = "select * from CouponEntry where Format (CDateTime, 'Short Date') ='" & Now.Date & "' or status='UnUsed' order by autono desc"
        expquery = "select AutoNo,Service,Type,Amount,VoucherNo,Sr No,Status,CDatTime,RechargeID,CouponRemark,Remark CouponEntry where  Format (CDateTime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        Call ReadFolder()
        Call FillService()
        Call FillStatus()
    End Sub

    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch with the current query. Clear removes columns as well as
    ''' items, so the headers are recreated on each call. Each row keeps an empty item text in the
    ''' first, unlabelled column, and reader fields 0 to 10 go into sub-items 1 to 11 in order.
    ''' </summary>
    Private Sub ReadFolder()
        ' Row counter for the record label. It starts at 0 for every call.
        Dim j As Object = 0
        Try
            lsvinbox.View = View.Details
            lsvinbox.Clear()
            Call CreateColumn("", 50)
            Call CreateColumn("Auto No", 70)
            Call CreateColumn("Service", 70)
            Call CreateColumn("Type", 40)
            Call CreateColumn("Amount", 70)
            Call CreateColumn("VoucherNo", 100)
            Call CreateColumn("Sr No", 100)
            Call CreateColumn("Status", 70)
            Call CreateColumn("CurTime", 125)
            Call CreateColumn("RechargeID", 70)
            Call CreateColumn("CouponRemark", 70)
            Call CreateColumn("Remark", 70)

            ' The query must return at least 11 columns. A shorter row makes dr(i) throw, the
            ' catch shows the error, and only the rows added before it remain.
            com = New OleDb.OleDbCommand(query, con)
            dr = com.ExecuteReader
            Do While dr.Read
                li = New ListViewItem
                li.Checked = False
                j = j + 1
                i = 0
                ' ToString on a DBNull field gives an empty string, so null and empty fields both
                ' become a single space. lsvinbox_ItemChecked looks for that space to leave the
                ' cell out of its summary.
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 1
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 2
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 3
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 4
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 5
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 6
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 7
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 8
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 9
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 10
                If dr(i).ToString <> vbNullString Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                lsvinbox.Items.Add(li)
            Loop
            dr.Close()
            ' Shows the number of rows read, for example "3 Record(s)" after three Read calls.
            lblRecords.Text = j & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the service filter with the distinct services found in rechargetable. "---All---" goes
    ''' first, and cmdsearch treats it as no service condition.
    ''' </summary>
    Private Sub FillService()
        cmbservice.Items.Clear()
        com = New OleDb.OleDbCommand("select distinct(service) from rechargetable order by service", con)
        dr = com.ExecuteReader
        cmbservice.Items.Add("---All---")
        While dr.Read
            cmbservice.Items.Add(dr("service"))
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' The fixed statuses offered for filtering are the same three values that operationUsed,
    ''' operationUnUsed and operationSuspense write.
    ''' </summary>
    Private Sub FillStatus()
        Try
            cmbStatus.Items.Clear()
            cmbStatus.Items.Add("Used")
            cmbStatus.Items.Add("UnUsed")
            cmbStatus.Items.Add("Suspense")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Highlights a checked row and puts its cells into txtmessage, joined by ";   ". Unchecking
    ''' any row clears txtmessage and restores the colours, even while other rows stay checked.
    ''' </summary>
    Private Sub lsvinbox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvinbox.ItemChecked
        Dim str As String
        Dim i As Integer
        If lsvinbox.Items(e.Item.Index).Checked = True Then
            lsvinbox.Items(e.Item.Index).BackColor = Color.Navy
            lsvinbox.Items(e.Item.Index).ForeColor = Color.AntiqueWhite
            For i = 0 To lsvinbox.Items(e.Item.Index).SubItems.Count - 1
                ' Sub-item 0 is the empty item text, so the first pass adds just ";   ". At i = 1
                ' the semicolons gathered so far are stripped and the auto number is left out. For
                ' cells "", "12", "Jio", "R" the result is "   Jio;   R;   ".
                If i = 1 Then
                    str = str.Replace(";", "")
                Else
                    ' A single space marks a cell that was null or empty in ReadFolder, and such
                    ' cells add nothing.
                    If lsvinbox.Items(e.Item.Index).SubItems.Item(i).Text = " " Then
                    Else
                        str = str & lsvinbox.Items(e.Item.Index).SubItems.Item(i).Text & ";   "
                    End If
                End If
            Next
            txtmessage.Text = str
        Else
            txtmessage.Text = ""
            lsvinbox.Items(e.Item.Index).BackColor = Color.White
            lsvinbox.Items(e.Item.Index).ForeColor = Color.Black
        End If
    End Sub
    Private Sub deletetool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletetool.Click
        Call DeleteRecords()
    End Sub
    ''' <summary>
    ''' Deletes each checked row by the auto number held in sub-item 1, which is reader field 0. The
    ''' list is then reloaded with the current query, so the filter stays as it was.
    ''' </summary>
    Private Sub DeleteRecords()
        try
            Dim ans As String
            ans = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                For Each li In lsvinbox.CheckedItems
                    no = li.SubItems(1).Text
                    com = New OleDb.OleDbCommand("delete from CouponEntry where autono=" & no, con)
                    com.ExecuteNonQuery()
                Next
                Call ReadFolder()
                ' Resets the select-all box. Its handler runs only if the box was checked, and it
                ' only unchecks rows that were just reloaded unchecked.
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the search panel only when it is hidden, so the criteria are not wiped while the panel
    ''' is in use.
    ''' </summary>
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            ' Setting the pickers fires their ValueChanged handlers, which fill the date text
            ' boxes. The text boxes are cleared after that so the dates start empty.
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtVno.Clear()
            cmbsertype.Text = ""
            cmbservice.Text = ""
            cmbStatus.Text = ""
            txtdtfrom.Focus()
            Panel1.Show()
            Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
        End If
    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' At least one criterion must be given. Choosing "---All---" alone counts, and then every
        ' coupon is listed.
        If txtdtfrom.Text = "" And txtdtto.Text = "" And cmbsertype.Text = "" And cmbservice.Text = "" And cmbStatus.Text = "" And Trim(txtVno.Text) = "" Then
            MsgBox("Enter Details for Proper Search.", , "Enter Details")
            Exit Sub
        End If
        ' Dates are checked only when both are filled. With one date only, no date condition is
        ' added at all.
        If txtdtfrom.Text <> "" And txtdtto.Text <> "" And (Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text)) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If

        flag = False
        query = "select * from CouponEntry where"
        expquery = "select AutoNo,Service,Type,Amount,VoucherNo,Sr No,Status,CDatTime,RechargeID,CouponRemark,Remark CouponEntry where  Format (CDateTime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        ' The upper bound is one day past the "to" date, so records at any time on that day are
        ' included. For a search from the 1st to the 3rd, the condition reads between the 1st and
        ' the 4th, with the dates wrapped in # as Jet date literals.
        If txtdtfrom.Text <> "" And txtdtto.Text <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            expquery = expquery & " CDateTime between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            query = query & " CDateTime between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            flag = True
        End If

        ' Single quotes are doubled so that a value containing one stays inside the SQL string
        ' literal.
        If cmbservice.Text <> "" And cmbservice.Text <> "---All---" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " service = '" & Replace(cmbservice.Text, "'", "''") & "' "
            expquery = expquery & " service = '" & Replace(cmbservice.Text, "'", "''") & "' "
            flag = True
        End If
        If cmbStatus.Text <> "" And cmbStatus.Text <> "---All---" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " Status = '" & Replace(cmbStatus.Text, "'", "''") & "' "
            expquery = expquery & " Status = '" & Replace(cmbStatus.Text, "'", "''") & "' "
            flag = True
        End If
        If Trim(txtVno.Text) <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " Vno = '" & Replace(Trim(txtVno.Text), "'", "''") & "' "
            expquery = expquery & " Vno = '" & Replace(Trim(txtVno.Text), "'", "''") & "' "
            flag = True
        End If
        ' Type is the last condition, so it does not set flag.
        If cmbsertype.Text <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " type = '" & Replace(cmbsertype.Text, "'", "''") & "' "
            expquery = expquery & " type = '" & Replace(cmbsertype.Text, "'", "''") & "' "
        End If
        ' "---All---" alone adds no condition, so every coupon is listed.
        If query.EndsWith("where") Then query = "select * from CouponEntry "
        ' Every condition ends with a space, and so does the unfiltered replacement query, so no
        ' space is needed before order by.
        query = query & "order by autono  desc"
        expquery = expquery & "order by autono  desc"

        ' The results are loaded before the panel is hidden.
        Call ReadFolder()
        Panel1.Hide()
    End Sub

    ''' <summary>
    ''' Clears the dates, voucher, type and service fields but keeps the panel open. cmbStatus keeps
    ''' its text.
    ''' </summary>
    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        dtpfrom.Value = Now
        dtpto.Value = Now
        txtdtfrom.Clear()
        txtdtto.Clear()
        txtVno.Clear()
        cmbsertype.Text = ""
        cmbservice.Text = ""
        txtdtfrom.Focus()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Panel1.Hide()
    End Sub
    ''' <summary>
    ''' Returns to the load-time view (today's coupons plus all UnUsed ones) and closes the search
    ''' panel.
    ''' </summary>
    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        query = "select * from CouponEntry where Format (CDateTime, 'Short Date') ='" & Now.Date & "' or status='UnUsed' order by autono desc"
        expquery = "select AutoNo,Service,Type,Amount,VoucherNo,Sr No,Status,CDatTime,RechargeID,CouponRemark,Remark CouponEntry where  Format (CDateTime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        Call ReadFolder()
        Panel1.Hide()
    End Sub
    ''' <summary>
    ''' Lists every coupon with no condition, newest first.
    ''' </summary>
    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click
        query = "select * from CouponEntry order by autono desc"
        expquery = "select AutoNo,Service,Type,Amount,VoucherNo,Sr No,Status,CDatTime,RechargeID,CouponRemark,Remark CouponEntry order by autono desc"
        Call ReadFolder()
    End Sub
    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The question is asked here, and an exception in this handler is dropped silently.
    ''' operationUsed shows its own errors.
    ''' </summary>
    Private Sub btnUsed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsed.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Used(s)?", "Used", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operationUsed()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Marks every checked row Used by auto number, one UPDATE per row, then reloads with the
    ''' current query.
    ''' </summary>
    Private Sub operationUsed()

        Try
            For Each li In lsvinbox.CheckedItems
                no = li.SubItems(1).Text
                com = New OleDb.OleDbCommand("update  CouponEntry  set status='Used' where autono=" & no, con)
                com.ExecuteNonQuery()
            Next
            Call ReadFolder()

            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    Private Sub btnUnUsed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnUsed.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to UnUsed(s)?", "UnUsed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operationUnUsed()
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub operationUnUsed()

        Try
            For Each li In lsvinbox.CheckedItems
                no = li.SubItems(1).Text
                ' Besides the status, this clears the usage details: the time becomes NULL,
                ' RechargeID '0' and both remarks '-'. With no date left, the row shows in the
                ' default view through its UnUsed status rather than through a date match.
                com = New OleDb.OleDbCommand("update  CouponEntry  set status='UnUsed',CdateTime=NULL,RechargeID='0',CouponRemark='-',Remark='-' where autono=" & no, con)
                com.ExecuteNonQuery()
            Next
            Call ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    Private Sub btnSuspence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuspence.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Suspense(s)?", "Suspense", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operationSuspense()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Changes only the status of the checked rows to Suspense and keeps the other fields. It then
    ''' reloads with the current query.
    ''' </summary>
    Private Sub operationSuspense()

        Try
            For Each li In lsvinbox.CheckedItems
                no = li.SubItems(1).Text
                com = New OleDb.OleDbCommand("update  CouponEntry  set status='Suspense' where autono=" & no, con)
                com.ExecuteNonQuery()
            Next
            Call ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the picker's date as short date text into the text box whenever it opens, closes or
    ''' changes. cmdsearch later reads that text with IsDate and CDate.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    ''' <summary>
    ''' Each change of a row's Checked state fires lsvinbox_ItemChecked, which recolours the row and
    ''' rewrites txtmessage. After checking all rows, txtmessage holds the last row's summary; after
    ''' unchecking all, it is empty.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If chkall.Checked = True Then
            For Each li In lsvinbox.Items
                li.Checked = True
            Next
        Else
            For Each li In lsvinbox.Items
                li.Checked = False
            Next
        End If
    End Sub
End Class
