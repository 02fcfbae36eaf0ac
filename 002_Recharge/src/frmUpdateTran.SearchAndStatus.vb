' Builds the search filters for the recharge list and changes the status of checked rows, and also
' exports the list to Excel. Every search handler writes two SQL strings over rechargetable into
' the shared fields query and expquery. Both are limited to the current channel, and the handler
' then calls ReadFolder to reload the list. The status handlers ask for confirmation and then read
' autono (column 1), channel (6), amount (5) and status (7) from each checked row. They update
' rows with positional OleDb parameters, reload, and clear chkall. WriteExcel fills a copied
' template from expquery. State moves between methods through shared fields such as con, com, dr,
' no, chnl, j and k.
Imports Microsoft.Office.Interop
Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

#Region "Microsoft Excel"
    Private Sub WriteExcel()
        ' The Excel process ids are captured before ApplicationClass is created, so that
        ' ExcelStartedSince can later pick out only the instances started from here on.
        Dim excelBefore As Integer() = ExcelIds()
        Dim oExcel As New Excel.ApplicationClass
        Dim oBooks As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Try
            ' The Replace is case-insensitive (CompareMethod.Text), so a start path such as
            ' C:\App\bin\Debug becomes C:\App and the template is taken from the project folder.
            ' Any other path is left unchanged.
            Dim FromFile As String = Replace(Application.StartupPath, "\bin\debug", "", 1, -1, CompareMethod.Text)
            ' The template's extension follows ext, so the workbook opened afterwards matches the
            ' export file's format.
            If ext = "xlsx" Then
                FromFile = FromFile & "\Excel\DummyRecharge.xlsx"
            Else
                FromFile = FromFile & "\Excel\DummyRecharge.xls"
            End If
            Dim Fileinfo As System.IO.FileInfo
            Fileinfo = New System.IO.FileInfo(FromFile)
            ' The template is copied over filename with overwrite set to True, so an earlier
            ' export of the same name is replaced and the template itself is never opened or
            ' changed.
            Fileinfo.CopyTo(filename, True)
            oBooks = oExcel.Workbooks.Open(filename)
            oSheet = oBooks.ActiveSheet
            com = New OleDb.OleDbCommand(expquery, con)
            dr = com.ExecuteReader
            ' Writing starts at sheet row 2, so row 1 of the template is not written to. Each
            ' record read moves one row down.
            k = 2
            Do While dr.Read = True
                ' Chr(65) is "A", so fields 0 to 14 land in columns A to O. For example, the third
                ' record (k = 4) puts field 14 in cell O4. Only the first 15 of the 18 columns
                ' that expquery selects are written, ending at CurTime.
                j = 65
                For i = 0 To 14
                    oSheet.Range(Chr(j) & CStr(k)).Value = dr(i)
                    j += 1
                Next
                k += 1
            Loop
            dr.Close()
            ' The workbook is saved before it is closed and Excel is quit before the references
            ' are dropped. Any Excel process started since the snapshot is then killed, so none
            ' stays behind.
            oBooks.Save()
            oBooks.Close()
            oExcel.Quit()
            oSheet = Nothing
            oBooks = Nothing
            oExcel = Nothing
            For Each p As Process In ExcelStartedSince(excelBefore)
                p.Kill()
            Next
        Catch ex As Exception
            ' Thrown on to exporttool_Click, which shows the error in place of Export Completed.
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Every item's Checked flag is set to match chkall, so checking or clearing the box selects or
    ''' deselects the whole list.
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

    ''' <summary>
    ''' Pressing Delete while the list has focus hands the work to DeleteRecords.
    ''' </summary>
    Private Sub lsvinbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvinbox.KeyUp
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
        End If
    End Sub

    ''' <summary>
    ''' The fields are reset only while the panel is hidden, so clicking the button again while it
    ''' is open keeps what was typed. The user and status boxes are also cleared here, unlike in
    ''' cmdreset.
    ''' </summary>
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            txtdtfrom.Clear()
            txtdtto.Clear()
            cmbsertype.Text = ""
            cmbservice.Text = ""
            cmbUser.Text = ""
            cmbStatus.Text = ""
            txtdtfrom.Focus()
            Panel1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Restores the default view, which shows today's rows for the current channel, newest first.
    ''' The row's curtime is formatted as Short Date and compared as text with today's date.
    ''' </summary>
    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        query = "select * from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and channel= '" & recharge_info_channel_no & "' order by autono  desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and channel= '" & recharge_info_channel_no & "' order by autono  desc"
        ReadFolder()
        Panel1.Hide()
    End Sub

    ''' <summary>
    ''' Doubling each single quote keeps user text inside its SQL literal; for example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' A search is refused only when every field is blank. The date check runs only when both dates
    ''' are filled, and a single date adds no date condition.
    ''' </summary>
    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        If txtdtfrom.Text = "" And txtdtto.Text = "" And cmbsertype.Text = "" And cmbservice.Text = "" And cmbUser.Text = "" And cmbStatus.Text = "" And Trim(txtMob.Text) = "" Then
            MsgBox("Enter Details for Proper Search.", MsgBoxStyle.OkOnly, "Enter Details")
            Exit Sub
        ElseIf txtdtfrom.Text <> "" And txtdtto.Text <> "" And (Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text)) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If
        ' flag records whether a condition has already been appended, so that " and " is placed
        ' only between conditions and never directly after "where".
        flag = False
        query = "select * from rechargetable where"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where"
        If txtdtfrom.Text <> "" And txtdtto.Text <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            ' The upper bound is the day after the typed end date, so the whole last day is
            ' included. For example, 1 Mar to 3 Mar becomes between 1 Mar and 4 Mar. Access reads
            ' the # delimiters as date literals.
            expquery = expquery & " curtime between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            query = query & " curtime between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            flag = True
        End If
        ' "---All---" in service, user or status means no condition for that field.
        If cmbservice.Text <> "" And cmbservice.Text <> "---All---" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " service = '" & SqlText(cmbservice.Text) & "' "
            expquery = expquery & " service = '" & SqlText(cmbservice.Text) & "' "
            flag = True
        End If
        If cmbUser.Text <> "" And cmbUser.Text <> "---All---" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " UserName = '" & SqlText(cmbUser.Text) & "' "
            expquery = expquery & " UserName = '" & SqlText(cmbUser.Text) & "' "
            flag = True
        End If
        If cmbStatus.Text <> "" And cmbStatus.Text <> "---All---" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " Status = '" & SqlText(cmbStatus.Text) & "' "
            expquery = expquery & " Status = '" & SqlText(cmbStatus.Text) & "' "
            flag = True
        End If
        ' The mobile number is trimmed before it is compared, so spaces around it do not stop a
        ' match.
        If Trim(txtMob.Text) <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " RechargeMobileNo = '" & SqlText(Trim(txtMob.Text)) & "' "
            expquery = expquery & " RechargeMobileNo = '" & SqlText(Trim(txtMob.Text)) & "' "
            flag = True
        End If
        ' The service type has no "---All---" check, so any non-empty text becomes a condition.
        If cmbsertype.Text <> "" Then
            If flag = True Then
                query = query & " and "
                expquery = expquery & " and "
            End If
            query = query & " sertype = '" & SqlText(cmbsertype.Text) & "' "
            expquery = expquery & " sertype = '" & SqlText(cmbsertype.Text) & "' "
            flag = True
        End If
        ' Every search is limited to the current channel and sorted newest first; the channel is the
        ' only condition when no filter applies (one date alone, or only "---All---").
        query = query & If(flag, " and", "") & " channel = '" & recharge_info_channel_no & "' order by autono  desc"
        expquery = expquery & If(flag, " and", "") & " channel = '" & recharge_info_channel_no & "'  order by autono  desc"
        ' Both strings are complete before ReadFolder runs, and the panel closes only after the
        ' reload.
        ReadFolder()
        Panel1.Hide()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Panel1.Hide()
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows every row of the current channel with no date limit. The search panel is left as it
    ''' is.
    ''' </summary>
    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click
        query = "select * from rechargetable where channel= '" & recharge_info_channel_no & "' order by autono  desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where channel= '" & recharge_info_channel_no & "' order by autono  desc"
        ReadFolder()
    End Sub

    ''' <summary>
    ''' Clears only the dates, service type and service. User, status and mobile keep their values.
    ''' </summary>
    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        dtpfrom.Value = Now
        dtpto.Value = Now
        txtdtfrom.Clear()
        txtdtto.Clear()
        cmbsertype.Text = ""
        cmbservice.Text = ""
        txtdtfrom.Focus()
    End Sub

    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        ' The text box takes the picker's day as its calendar opens (Mono raises DropDown but never
        ' CloseUp) and the day picked in it. Text typed directly is passed to CDate as it stands when searching.
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    ''' <summary>
    ''' Mirrors the from-date handler for the end date.
    ''' </summary>
    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    ''' <summary>
    ''' The status change runs only when the user answers Yes.
    ''' </summary>
    Private Sub btnPending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPending.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Pending(s)?", "Pending", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then operationPending()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A row changes only when its status column reads exactly "InProcess", matched
    ''' case-sensitively. Other checked rows are skipped without notice. A non-numeric autono makes
    ''' CInt throw, and rows already updated stay changed.
    ''' </summary>
    Private Sub operationPending()
        Dim status As String
        Dim checkItems As ListView.CheckedListViewItemCollection
        Try
            checkItems = lsvinbox.CheckedItems
            For Each li In checkItems
                no = CInt(li.SubItems(1).Text)
                chnl = li.SubItems(6).Text
                status = li.SubItems(7).Text
                If status = "InProcess" Then
                    ' OleDb fills the ? markers by position, so the parameters must be added in
                    ' the same order: channel first, then autono.
                    com = New OleDb.OleDbCommand("update  rechargetable  set status='Pending' where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On Yes, every checked Timeout row is set to Success and a notify row is added for it.
    ''' </summary>
    Private Sub btnSuc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuc.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Success(es)?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then operationSuccess()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only rows whose status reads "timeout" in any letter case are changed. The amount column is
    ''' still converted, so a non-numeric amount stops the loop.
    ''' </summary>
    Private Sub operationSuccess()
        Dim status As String
        Dim intamt As Integer
        Dim checkItems As ListView.CheckedListViewItemCollection
        Try
            checkItems = lsvinbox.CheckedItems
            For Each li In checkItems
                no = CInt(li.SubItems(1).Text)
                chnl = li.SubItems(6).Text
                intamt = CInt(li.SubItems(5).Text)
                status = li.SubItems(7).Text
                If LCase(status) = "timeout" Then
                    com = New OleDb.OleDbCommand("update  rechargetable  set status='Success' where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                    ' The notify row gets, by position, the autono followed by false, an empty
                    ' text and false.
                    com = New OleDb.OleDbCommand("insert into notify values (?, " & "false" & ", '',false)", con)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On Yes, every checked Timeout row is refunded and set to Failed.
    ''' </summary>
    Private Sub btnFail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFail.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Failed(s)?", "Failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then operationFailed()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For each checked Timeout row, the steps run in this order: the CreditDebitWithBalance call
    ''' with the user group from column 19, the channel balance credit, the Failed status and the
    ''' notify row. An error part way leaves the earlier steps of that row in place.
    ''' </summary>
    Private Sub operationFailed()
        Dim status, mob, service, groupname As String
        Dim intamt As Integer
        Dim checkItems As ListView.CheckedListViewItemCollection
        Try
            checkItems = lsvinbox.CheckedItems
            For Each li In checkItems
                no = CInt(li.SubItems(1).Text)
                chnl = li.SubItems(6).Text
                intamt = CInt(li.SubItems(5).Text)
                groupname = li.SubItems(19).Text
                status = li.SubItems(7).Text
                mob = li.SubItems(2).Text
                service = li.SubItems(3).Text
                If LCase(status) = LCase("Timeout") Then
                    ' The description passed has the form mobile*service*amount; for example
                    ' mobile X, service Y and amount 50 give "X*Y*50". The row's autono goes with
                    ' it.
                    ObjFunction.CreditDebitWithBalance("Dr", groupname, "Refund", "", intamt, mob & "*" & service & "*" & intamt, no)
                    ' The row's amount goes back to its channel; for example, a balance of 1000
                    ' and an amount of 50 give 1050.
                    com = New OleDb.OleDbCommand("update ChannelBalance set Balance = Balance + ? where ChannelId = ?", con)
                    com.Parameters.AddWithValue("@amount", intamt)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.ExecuteNonQuery()
                    com = New OleDb.OleDbCommand("update  rechargetable  set status='Failed' where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                    com = New OleDb.OleDbCommand("insert into notify values (?, " & "false" & ", '',false )", con)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already refunded show as Failed and are not refunded again.
            ReadFolder()
        End Try
    End Sub

    ''' <summary>
    ''' On Yes, this only stores "Discarded" in the form field operation.
    ''' </summary>
    Private Sub btnDiscard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiscard.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Discarded(s)?", "Discarded", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operation = "Discarded"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The branch depends on the status filter combo, not on each row's own status. With
    ''' withBalance true and the filter on Success or Timeout, every checked row is set to Discarded
    ''' and its amount is added to a user's balance. For example, an amount of 20 for user U adds 20
    ''' to U. Otherwise the rows are only set to Discarded. Both branches discard every checked row
    ''' whatever its status.
    ''' </summary>
    Private Sub operationDiscard(ByVal withBalance As Object)
        Dim intamt As Integer
        Dim businessName As String
        Try
            If withBalance And (cmbStatus.Text = "Success" Or cmbStatus.Text = "Timeout") Then
                Dim checkItems As ListView.CheckedListViewItemCollection
                checkItems = lsvinbox.CheckedItems
                For Each li In checkItems
                    no = CInt(li.SubItems(1).Text)
                    chnl = li.SubItems(6).Text
                    intamt = CInt(li.SubItems(5).Text)
                    businessName = li.SubItems(19).Text
                    com = New OleDb.OleDbCommand("update  rechargetable  set status='Discarded' where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                    ' The amount is added to the Userinfo balance of the user named in column 19.
                    com = New OleDb.OleDbCommand("update Userinfo set Balance= Balance + ? where Uname=?", con)
                    com.Parameters.AddWithValue("@amount", intamt)
                    com.Parameters.AddWithValue("@uname", businessName)
                    com.ExecuteNonQuery()
                Next
                ReadFolder()
                chkall.Checked = False
            Else
                Dim checkItems As ListView.CheckedListViewItemCollection
                checkItems = lsvinbox.CheckedItems
                For Each li In checkItems
                    no = CInt(li.SubItems(1).Text)
                    chnl = li.SubItems(6).Text
                    com = New OleDb.OleDbCommand("update  rechargetable  set status='Discarded' where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                Next
                ReadFolder()
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already refunded show as Discarded and are not refunded again.
            ReadFolder()
        End Try
    End Sub

    ''' <summary>
    ''' On Yes, this only stores "Timeout" in the form field operation.
    ''' </summary>
    Private Sub btnTimeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeOut.Click
        Try
            Dim ans As String
            ans = MessageBox.Show("Do you really want to change status to Timeout(s)?", "Timeout", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                operation = "Timeout"
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
