''' <summary>
''' The recharge status screens the main window opens for the services checked at its top
''' (frmTimeoutRecharge, frmPendingRechInfo), and the reprocess rules (frmReProcess).
''' </summary>
Public Class InboxRechargeStatusTests
    ''' <summary>
    ''' Every test starts from empty rechargetable and notify tables and with no collected messages.
    ''' </summary>
    Public Sub New()
        Main()
        Exec("delete from rechargetable")
        Exec("delete from notify")
        Answered()
    End Sub

    ''' <summary>Checks only the given services on the main window (adding them to its list).</summary>
    Private Sub ChooseServices(ByVal ParamArray names() As String)
        Dim clb = Main().clbService
        For Each n In names
            If Not clb.Items.Contains(n) Then clb.Items.Add(n)
        Next
        For i = 0 To clb.Items.Count - 1
            ' Items holds Object, so each item is converted before the exact, case-sensitive
            ' Contains.
            clb.SetItemChecked(i, names.Contains(CStr(clb.Items(i))))
        Next
    End Sub

    Private Function OpenTimeout() As frmTimeoutRecharge
        Main().mnuTimeoutRecharge.PerformClick()
        Application.DoEvents()
        ' Last picks the most recently opened instance, and throws if the menu click opened none.
        Return Application.OpenForms.OfType(Of frmTimeoutRecharge)().Last()
    End Function

    <Fact>
    Public Sub TimeoutScreenListsSortsDeletesAndExports()
        ' Today's Timeout rows for A, B and C, an A Timeout row 20 days old, and an A Pending row.
        ' Only A and B are checked.
        AddRecharge("InbSvcA", 50, "Timeout", Now)
        AddRecharge("InbSvcB", 30, "Timeout", Now)
        AddRecharge("InbSvcC", 20, "Timeout", Now)
        AddRecharge("InbSvcA", 15, "Timeout", Now.AddDays(-20))
        AddRecharge("InbSvcA", 40, "Pending", Now)
        ChooseServices("InbSvcA", "InbSvcB")
        Dim f = OpenTimeout()
        ' Load shows today's Timeout rows for checked services only, B 30 and A 50 by the amount
        ' in column 5. C is unchecked, and the old row and the Pending row are left out.
        Assert.Equal("30,50", Texts(f.lsvinbox, 5))
        Click(f, "alltool_Click")
        ' All adds the 20-day-old row, giving 15, 30 and 50.
        Assert.Equal("15,30,50", Texts(f.lsvinbox, 5))
        ' Sorting on column 3, the service, groups the two InbSvcA rows ahead of InbSvcB.
        Invoke(f, "SortRecord", 3)
        Assert.Equal("InbSvcA,InbSvcA,InbSvcB", Texts(f.lsvinbox, 3))
        Click(f, "canceltool_Click")
        Assert.Equal("50,30", Texts(f.lsvinbox, 5))
        f.lsvinbox.Items(0).Checked = True
        ' Only the checked 50 row is deleted, and 30 stays.
        Yes(Sub() Click(f, "deletetool_Click"))
        Assert.Equal("30", Texts(f.lsvinbox, 5))
        Dim xlsx = TempFile("xlsx")
        SetField(f, "filename", xlsx)
        Invoke(f, "WriteExcel")
        ' The first data row is row 2 of the sheet. Its first four cells hold mobile, service,
        ' type and amount of the one remaining row.
        Dim used = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(xlsx).ActiveSheet.UsedRange
        Assert.Equal({"9830", "InbSvcB", "Pre", "30"}, Enumerable.Range(1, 4).Select(Function(c) CStr(used.Cells(2, c).Text)))
        f.Close()
        ' The delete confirmation is the only message; the export raised none.
        Assert.Equal("Really  want to Delete Checked Records?", Answered())
    End Sub

    ''' <summary>
    ''' Timeout to Failed pays the user back through CreditDebitWithBalance and gives the amount
    ''' back to the channel; Timeout to Success moves no money. Both queue a notification.
    ''' </summary>
    <Fact>
    Public Sub TimeoutToFailedRefundsAndTimeoutToSuccessDoesNot()
        ' inbuser starts at 500 with no credit rows, and Channel5 at 1000. The refund checks below
        ' read these two balances.
        Exec("delete from UserInfo where UName='inbuser'")
        Exec("insert into UserInfo (UName,MobileNo,PIN,TypeName,Parent,Balance) values ('inbuser','9000000001',1,'User','admin',500)")
        Exec("delete from CreditDetail where UserName='inbuser'")
        Exec("update ChannelBalance set Balance=1000 where ChannelId='Channel5'")
        Dim failed = AddRecharge("InbSvcA", 50, "Timeout", Now)
        Dim ok = AddRecharge("InbSvcA", 30, "Timeout", Now)
        ChooseServices("InbSvcA")
        Dim f = OpenTimeout()
        ' Checks the row whose SubItems(1) holds the AutoNo of the recharge to fail.
        f.lsvinbox.Items.Cast(Of ListViewItem)().First(Function(li) li.SubItems(1).Text = CStr(failed)).Checked = True
        Yes(Sub() Click(f, "btnFail_Click"))
        Assert.Equal("Do you really want to change status to Failed(s)?", Answered())
        Assert.Equal("Failed", Rows("select Status from rechargetable where AutoNo=?", failed)(0)(0))
        ' 500 plus the refunded 50 gives 550.
        Assert.Equal(550.0, CDbl(Rows("select Balance from UserInfo where UName='inbuser'")(0)(0)))
        ' One Refund credit row, tied to the recharge by RechargeId. Its Remark joins three values
        ' with "*".
        Assert.Equal({"50", "Refund", CStr(failed), "9850*InbSvcA*50"}, Rows("select Amount, CreditType, RechargeId, Remark from CreditDetail where UserName='inbuser'")(0).Select(Function(v) CStr(v)))
        ' The channel gets the amount back: 1000 plus 50 gives 1050.
        Assert.Equal(1050.0, CDbl(Rows("select Balance from ChannelBalance where ChannelId='Channel5'")(0)(0)))
        ' After the fail only the other row is listed, so it is item 0.
        f.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(f, "btnSuc_Click"))
        Assert.Equal("Success", Rows("select Status from rechargetable where AutoNo=?", ok)(0)(0))
        Assert.Equal(550.0, CDbl(Rows("select Balance from UserInfo where UName='inbuser'")(0)(0)))
        Assert.Equal(1050.0, CDbl(Rows("select Balance from ChannelBalance where ChannelId='Channel5'")(0)(0)))
        ' Both changes queued a notify row, failed first.
        Assert.Equal({failed, ok}, Rows("select AutoNo from notify order by AutoNo").Select(Function(r) CInt(r(0))))
        ' Both rows left the Timeout list once their status changed.
        Assert.Equal(0, f.lsvinbox.Items.Count)
        f.Close()
        Assert.Equal("Do you really want to change status to Success(es)?", Answered())
    End Sub

    <Fact>
    Public Sub PendingScreenListsDeletesAndFailsWithoutRefund()
        Exec("delete from UserInfo where UName='inbuser'")
        Exec("insert into UserInfo (UName,MobileNo,PIN,TypeName,Parent,Balance) values ('inbuser','9000000001',1,'User','admin',500)")
        ' Today's Pending rows of 40 and 45, an old Pending row of 15, and a Timeout row of 60.
        Dim fail = AddRecharge("InbSvcA", 40, "Pending", Now)
        AddRecharge("InbSvcA", 45, "Pending", Now)
        AddRecharge("InbSvcA", 15, "Pending", Now.AddDays(-20))
        AddRecharge("InbSvcA", 60, "Timeout", Now)
        ChooseServices("InbSvcA")
        Main().mnuPendingRechInfo.PerformClick()
        Dim f = ObjPendingRechInfo
        ' Load lists today's Pending rows only, 45 and 40. The Timeout row and the 20-day-old row
        ' are left out.
        Assert.Equal("45,40", Texts(f.lsvinbox, 5))
        Click(f, "alltool_Click")
        Assert.Equal("15,45,40", Texts(f.lsvinbox, 5))
        ' Sorting on amount, column 5, gives 15, 40, 45.
        Invoke(f, "SortRecord", 5)
        Assert.Equal("15,40,45", Texts(f.lsvinbox, 5))
        Click(f, "canceltool_Click")
        f.lsvinbox.Items.Cast(Of ListViewItem)().First(Function(li) li.SubItems(1).Text = CStr(fail)).Checked = True
        Yes(Sub() Click(f, "btnPendingToFail_Click"))
        Assert.Equal("Failed", Rows("select Status from rechargetable where AutoNo=?", fail)(0)(0))
        Assert.Equal(CStr(fail), String.Join(",", Rows("select AutoNo from notify").Select(Function(r) r(0))))
        ' Pending to Failed queues a notification but refunds nothing, so the balance stays 500.
        Assert.Equal(500.0, CDbl(Rows("select Balance from UserInfo where UName='inbuser'")(0)(0)))
        Assert.Equal("45", Texts(f.lsvinbox, 5))
        f.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(f, "deletetool_Click"))
        Assert.Equal(0, f.lsvinbox.Items.Count)
        ' Four rows were added and one deleted, so three remain. The fail above removed none.
        Assert.Equal(3, Rows("select AutoNo from rechargetable").Count)
        f.Close()
        Assert.Equal("Do you really want to change status to Failed(s)? | Really  want to Delete Checked Records?", Answered())
    End Sub

    ''' <summary>
    ''' The text exports' header names the columns the rows hold, after Load and after All; a message
    ''' text holding a comma stays one field.
    ''' </summary>
    <Fact>
    Public Sub StatusTextExportsNameTheirColumns()
        AddRecharge("InbSvcA", 50, "Timeout", Now)
        AddRecharge("InbSvcA", 40, "Pending", Now)
        ' Every row's SMSText holds a comma, which the CSV must keep inside one field.
        Exec("update rechargetable set SMSText='RC 50, ok'")
        ChooseServices("InbSvcA")
        ' Exports twice, after Load and after All. Each time the header must have as many names as
        ' the first row has fields, with the expected first six names and SMSTo last.
        Dim check = Sub(f As Form)
                        For Each view In {"", "alltool_Click"}
                            If view <> "" Then Click(f, view)
                            Dim csv = TempFile("csv")
                            SetField(f, "filename", csv)
                            Invoke(f, "WriteText")
                            Dim head = IO.File.ReadAllLines(csv)(0).Split(","c)
                            Dim row = FileRows(csv)(0)
                            Assert.Equal(row.Length, head.Length)
                            Assert.Equal({"RechargeMobileNo", "Service", "SerType", "Amount", "Channel", "Status"}, head.Take(6), StringComparer.OrdinalIgnoreCase)
                            Assert.Equal("SMSTo", head.Last())
                            ' row(12) holding "RC 50, ok" whole shows the comma did not split the
                            ' field.
                            Assert.Equal({"InbSvcA", "RC 50, ok"}, {row(1), row(12)})
                        Next
                        f.Close()
                    End Sub
        check(OpenTimeout())
        Main().mnuPendingRechInfo.PerformClick()
        check(ObjPendingRechInfo)
        Assert.Equal("", Answered())
    End Sub

    ''' <summary>A failed spreadsheet export and a failed status change are shown.</summary>
    <Fact>
    Public Sub StatusScreensShowWhatFails()
        AddRecharge("InbSvcA", 50, "Timeout", Now)
        AddRecharge("InbSvcA", 40, "Pending", Now)
        ChooseServices("InbSvcA")
        Main().mnuPendingRechInfo.PerformClick()
        Dim p = ObjPendingRechInfo
        ' The folder is never created by the test, so saving the spreadsheet there fails.
        Dim missing = IO.Path.Combine(IO.Path.GetTempPath(), "inbnofolder", "export.xlsx")
        For Each f As Form In {OpenTimeout(), p}
            SetField(f, "filename", missing)
            Invoke(f, "WriteExcel")
            ' The shown error names the path, so the folder name appears in it.
            Assert.Contains("inbnofolder", Answered())
            ' The pending screen stays open for the status-change check below.
            If f IsNot p Then f.Close()
        Next
        p.lsvinbox.Items(0).Checked = True
        ' Closing the shared connection makes the status change fail. Finally reopens it so later
        ' tests find it open.
        con.Close()
        Try
            Yes(Sub() Click(p, "btnPendingToFail_Click"))
        Finally
            con.Open()
        End Try
        ' The confirmation comes first, then the connection's error text.
        Assert.StartsWith("Do you really want to change status to Failed(s)? | The connection's current state is closed.", Answered())
        p.Close()
    End Sub

    ''' <summary>Services whose names hold a parenthesis or a comma list on the status screens.</summary>
    <Fact>
    Public Sub StatusScreensListServicesNamedWithAParenthesisOrAComma()
        AddRecharge("InbSvc (G)", 50, "Timeout", Now)
        AddRecharge("InbSvc (G)", 40, "Pending", Now)
        ' First only the parenthesised name, then that name together with one holding a comma.
        ' Each time the InbSvc (G) rows must still be listed.
        For Each chosen In {({"InbSvc (G)"}), ({"InbSvc (G)", "InbSvc,B"})}
            ChooseServices(chosen)
            Dim f = OpenTimeout()
            Assert.Equal("50", Texts(f.lsvinbox, 5))
            f.Close()
            Main().mnuPendingRechInfo.PerformClick()
            Assert.Equal("40", Texts(ObjPendingRechInfo.lsvinbox, 5))
            ObjPendingRechInfo.Close()
        Next
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub ReProcessRuleAddShowEditDelete()
        Exec("delete from ReProcess")
        Main().mnuReProcess.PerformClick()
        Dim f = ObjReProcess
        Assert.Equal("0 Records", f.lblcount.Text)
        ' Raises the grid's Enter handling directly, as focus moving to it would.
        Invoke(f.dgReProcess, "OnEnter", EventArgs.Empty)
        Click(f, "cmdadd_Click")
        f.cmbChannel.SelectedItem = "Channel5"
        f.chkTimeout.Checked = True
        f.txtTimeOut.Text = "5"
        f.Timeout_Buffer.Text = "2"
        f.chkActive.Checked = True
        Click(f, "cmdsave_Click")
        ' Columns in order are channel, Timeout, InProcess, Timeout_Time 5, InProcess_Time 0,
        ' Timeout_Buffer 2, InProcess_Buffer 0, and active. Long values are turned into Integer
        ' before CStr.
        Assert.Equal({"Channel5", "True", "False", "5", "0", "2", "0", "True"}, Rows("select * from ReProcess")(0).Select(Function(v) CStr(CObj(If(TypeOf v Is Long, CInt(v), v)))))
        Assert.Equal("1 Records", f.lblcount.Text)
        ' After a save the channel combo is reset to "---Select---".
        Assert.Equal("---Select---", f.cmbChannel.Text)
        f.dgReProcess.CurrentRowIndex = 0
        Click(f, "dgReProcess_Click")
        Assert.Equal({"Channel5", "True", "False", "5", "2", "True"}, {f.cmbChannel.Text, f.chkTimeout.Checked.ToString(), f.chkInProcess.Checked.ToString(), f.txtTimeOut.Text, f.Timeout_Buffer.Text, f.chkActive.Checked.ToString()})
        Click(f, "cmdedit_Click")
        f.chkTimeout.Checked = False
        f.chkInProcess.Checked = True
        f.txtInProcess.Text = "7"
        f.InProcess_Buffer.Text = "3"
        Click(f, "cmdsave_Click")
        ' With Timeout unchecked its time and buffer are saved as 0, while InProcess takes 7 and
        ' 3.
        Assert.Equal({"False", "True", "0", "7", "0", "3"}, Rows("select Timeout, InProcess, Timeout_Time, InProcess_Time, Timeout_Buffer, InProcess_Buffer from ReProcess")(0).Select(Function(v) CStr(CObj(If(TypeOf v Is Long, CInt(v), v)))))
        ' A second rule for Channel5 is refused, leaving one row.
        Click(f, "cmdadd_Click")
        f.cmbChannel.SelectedItem = "Channel5"
        Click(f, "cmdsave_Click")
        Assert.Equal(1, Rows("select * from ReProcess").Count)
        Click(f, "cmdcancel_Click")
        f.dgReProcess.CurrentRowIndex = 0
        Click(f, "dgReProcess_Click")
        Click(f, "cmddelete_Click")
        Assert.Equal(0, Rows("select * from ReProcess").Count)
        Assert.Equal("0 Records", f.lblcount.Text)
        f.Close()
        ' The four messages arrive in the order of save, edit, refused add and delete.
        Assert.Equal("Record Saved | Record Updated | Record Already Exist. | Record Deleted", Answered())
    End Sub
End Class
