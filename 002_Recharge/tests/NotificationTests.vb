''' <summary>
''' The notification screens of the main window's Notification menu: the mode and its URLs
''' (frmNotification), per-user overrides (frmPersonalizeNotification), the cross check that
''' queues missing notifications (frmNotifyCrossCheck) and the SMS templates (frmSmsTemplate).
''' </summary>
Public Class NotificationTests
    ''' <summary>
    ''' Tables are not cleared here. Each test first writes the rows it depends on.
    ''' </summary>
    Public Sub New()
        Main()
        Answered()
    End Sub

    <Fact>
    Public Sub NotificationShowsAndSwitchesTheMode()
        Exec("update GlobalSettings set Val='Api' where KeyName='NotifyVia'")
        Exec("update GlobalSettings set Val='http://a/fail' where KeyName='API1'")
        Exec("delete from settings")
        ' Values go in column order: URL, mobile format, request value, thread count and expected
        ' response.
        Exec("insert into settings values ('http://gw/send?to=<mobileno>','National',5,2,'OK')")
        Main().mnuNotification.PerformClick()
        Dim f = ObjNotification
        Assert.True(f.rdbApi.Checked)
        Assert.Equal("http://a/fail", f.txApi1.Text)
        ' Switching the radio button writes NotifyVia at once, to the table and to the value
        ' CheckGlobalSetting returns, with no save click.
        f.rdbSms.Checked = True
        Assert.Equal("Sms", Rows("select Val from GlobalSettings where KeyName='NotifyVia'")(0)(0))
        Assert.Equal("Sms", CheckGlobalSetting("NotifyVia").Value)
        Assert.Equal({"http://gw/send?to=<mobileno>", "National", "5", "2", "OK"}, {f.txturl.Text, Ctl(f, "cmbmobformat").Text, Ctl(f, "txtrequest").Text, Ctl(f, "txtthreadcount").Text, Ctl(f, "txtresponse").Text})
        f.Close()
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub NotificationSavesTheApiUrlsAndTheSmsGateway()
        Main().mnuNotification.PerformClick()
        Dim f = ObjNotification
        f.txApi1.Text = "http://api/fail?m=<mob>"
        f.txApi2.Text = "http://api/ok?m=<mob>"
        Click(f, "btnUpdate_Click_1")
        ' Sorted by KeyName, so API1 comes first.
        Assert.Equal({"http://api/fail?m=<mob>", "http://api/ok?m=<mob>"}, Rows("select Val from GlobalSettings where KeyName in ('API1','API2') order by KeyName").Select(Function(r) CStr(r(0))))
        ' The value CheckGlobalSetting returns changes along with the table.
        Assert.Equal("http://api/ok?m=<mob>", CheckGlobalSetting("API2").Value)
        f.txturl.Text = "http://gw2/send"
        Ctl(f, "cmbmobformat").Text = "International"
        Ctl(f, "txtrequest").Text = "10"
        Ctl(f, "txtthreadcount").Text = "3"
        Ctl(f, "txtresponse").Text = "Sent"
        Click(f, "btnSave_Click")
        ' Single checks that saving left one row in settings and did not add a second.
        Assert.Equal({"http://gw2/send", "International", "10", "3", "Sent"}, Rows("select * from settings").Single().Select(Function(v) CStr(v)))
        ' The gateway URL used elsewhere follows the saved row.
        Assert.Equal("http://gw2/send", InternetUrlFromSetting)
        f.Close()
        Assert.Equal("Record(s) updated. | Record Saved.", Answered())
    End Sub

    ''' <summary>An error in these screens is shown by its message (MsgBox of an Exception threw).</summary>
    <Fact>
    Public Sub NotificationErrorsShowTheirMessage()
        ' Closing the connection makes each database step below fail. Finally reopens it even if a
        ' step throws, so later tests get a working connection.
        con.Close()
        Try
            Main().mnuNotification.PerformClick()
            ObjNotification.txApi1.Text = "x"
            Click(ObjNotification, "btnUpdate_Click_1")
            Click(ObjNotification, "btnSave_Click")
            Main().mnuPersonalizeNotification.PerformClick()
            Click(ObjPersonalNotification, "cmdadd_Click")
            ObjPersonalNotification.cmbDealer.Text = "x"
            Click(ObjPersonalNotification, "cmdsave_Click")
        Finally
            con.Open()
        End Try
        ObjNotification.Close()
        ObjPersonalNotification.Close()
        ' Five messages of the closed connection are expected from the steps above.
        Assert.Equal(String.Join(" | ", Enumerable.Repeat("The connection's current state is closed.", 5)), Answered())
    End Sub

    <Fact>
    Public Sub PersonalizeNotificationAddShowEditDeleteAndReload()
        Exec("delete from PersonalNotification")
        Exec("delete from UserInfo where UName in ('inbdealer','inbadmin')")
        ' One user of each type: the Dealer must show in the list and the Admin must not.
        Exec("insert into UserInfo (UName,MobileNo,PIN,TypeName,Parent,Balance) values ('inbdealer','1',1,'Dealer','admin',0),('inbadmin','2',1,'Admin','',0)")
        Main().mnuPersonalizeNotification.PerformClick()
        Dim f = ObjPersonalNotification
        ' OnEnter is protected, so it is raised through reflection before the grid is clicked with
        ' no row chosen, which leaves the fields empty.
        Invoke(f.dguserNdealer, "OnEnter", EventArgs.Empty)
        Click(f, "dguserNdealer_Click")
        Assert.Equal("", f.cmbDealer.Text)
        Assert.True(f.cmbDealer.Items.Contains("inbdealer"))
        Assert.False(f.cmbDealer.Items.Contains("inbadmin"))
        Click(f, "cmdadd_Click")
        f.cmbDealer.Text = "inbdealer"
        f.txtApiSuccess.Text = "http://d/ok"
        f.txtApiFail.Text = "http://d/fail"
        Click(f, "cmdsave_Click")
        ' A new entry is saved with Source "Api".
        Assert.Equal({"inbdealer", "http://d/ok", "http://d/fail", "Api"}, Rows("select * from PersonalNotification").Single().Select(Function(v) CStr(v)))
        ' The lookup by user name follows the table.
        Assert.Equal("http://d/ok", CheckPersonalNotification("inbdealer").ApiSuccesss)
        ' Choosing grid row 0 and clicking fills the fields from the saved entry.
        f.dguserNdealer.CurrentRowIndex = 0
        Click(f, "dguserNdealer_Click")
        Assert.Equal({"inbdealer", "http://d/ok", "http://d/fail"}, {f.cmbDealer.Text, f.txtApiSuccess.Text, f.txtApiFail.Text})
        Click(f, "cmdedit_Click")
        f.rdbGtalk.Checked = True
        Click(f, "cmdsave_Click")
        Assert.Equal("Gtalk", Rows("select Source from PersonalNotification where UName='inbdealer'")(0)(0))
        Assert.Equal("Gtalk", CheckPersonalNotification("inbdealer").Sourcee)
        ' Adding the same user name again is refused, and the table keeps one row.
        Click(f, "cmdadd_Click")
        f.cmbDealer.Text = "inbdealer"
        Click(f, "cmdsave_Click")
        Assert.Equal(1, Rows("select * from PersonalNotification").Count)
        ' After Cancel, choosing the row again shows the edited source.
        Click(f, "cmdcancel_Click")
        f.dguserNdealer.CurrentRowIndex = 0
        Click(f, "dguserNdealer_Click")
        Assert.True(f.rdbGtalk.Checked)
        Click(f, "cmddelete_Click")
        Assert.Equal(0, Rows("select * from PersonalNotification").Count)
        ' Deleting removes the user from the table and from the lookup.
        Assert.False(CheckPersonalNotification.ContainsKey("inbdealer"))
        f.Close()
        Assert.Equal("Record Saved | Record Updated | UserName already Exists. | Record Deleted", Answered())
    End Sub

    <Fact>
    Public Sub NotifyCrossCheckQueuesTodaysFinishedRechargesWithoutNotification()
        Exec("delete from rechargetable")
        Exec("delete from notify")
        ' One Success and one Failed recharge from today. The Timeout row, the 20-day-old row and
        ' the row that already has a notify entry are left out of the list.
        Dim success = AddRecharge("InbSvcA", 10, "Success", Now), failed = AddRecharge("InbSvcA", 20, "Failed", Now)
        AddRecharge("InbSvcA", 30, "Timeout", Now)
        AddRecharge("InbSvcA", 40, "Success", Now.AddDays(-20))
        Dim notified = AddRecharge("InbSvcA", 50, "Success", Now)
        ' Values go in the table's column order, starting with the recharge's AutoNo.
        Exec("insert into notify values (?, false, '', false)", notified)
        Main().mnuNotifyCrossCheck.PerformClick()
        Dim f = ObjNotifCrossCheck
        ' Column 1 holds AutoNo. The later AutoNo is listed first, so failed comes before success.
        Assert.Equal({failed, success}, f.lsvinbox.Items.Cast(Of ListViewItem)().Select(Function(li) CInt(li.SubItems(1).Text)))
        f.chkall.Checked = True
        Yes(Sub() Click(f, "counttool_Click"))
        ' Both listed recharges are queued next to the one already there. The values are sorted so
        ' they can be compared with the ordered query.
        Assert.Equal(New Integer() {success, failed, notified}.OrderBy(Function(n) n), Rows("select AutoNo from notify order by AutoNo").Select(Function(r) CInt(r(0))))
        ' Queued rows leave the list.
        Assert.Equal(0, f.lsvinbox.Items.Count)
        f.Close()
        Assert.Equal("Do you really want to Notify", Answered())
    End Sub

    <Fact>
    Public Sub SmsTemplateAddShowEditAndReload()
        Exec("delete from SmsTemplate")
        Main().mnuSmsTemplate.PerformClick()
        Dim f = ObjSmsTemp
        ' OnEnter is protected and raised through reflection. Clicking with no row chosen leaves
        ' the value empty.
        Invoke(f.dgTemplate, "OnEnter", EventArgs.Empty)
        Click(f, "dgTemplate_Click")
        Assert.Equal("", f.txtValue.Text)
        Click(f, "cmdadd_Click")
        ' Add enables both the save button and the name box.
        Assert.True(f.cmdsave.Enabled And Ctl(f, "txtTempName").Enabled)
        Ctl(f, "txtTempName").Text = "InbWelcome"
        f.txtValue.Text = "Hi <NAME>"
        Click(f, "cmdsave_Click")
        Assert.Equal({"InbWelcome", "Hi <NAME>"}, Rows("select * from SmsTemplate").Single().Select(Function(v) CStr(v)))
        ' The template lookup follows the saved row.
        Assert.Equal("Hi <NAME>", SmsTemplateDictionary("InbWelcome").TemplateValuee)
        f.dgTemplate.CurrentRowIndex = 0
        Click(f, "dgTemplate_Click")
        ' Choosing row 0 shows the saved name and value.
        Assert.Equal({"InbWelcome", "Hi <NAME>"}, {Ctl(f, "txtTempName").Text, f.txtValue.Text})
        Click(f, "cmdedit_Click")
        f.txtValue.Text = "Hello <NAME>, balance <BALANCE>"
        Click(f, "cmdsave_Click")
        Assert.Equal("Hello <NAME>, balance <BALANCE>", Rows("select TemplateValue from SmsTemplate where TemplateName='InbWelcome'")(0)(0))
        ' An edit updates the lookup as well as the table.
        Assert.Equal("Hello <NAME>, balance <BALANCE>", SmsTemplateDictionary("InbWelcome").TemplateValuee)
        f.Close()
        Assert.Equal("Record Saved | Record Updated", Answered())
    End Sub

    ''' <summary>A refused duplicate name does not block the next new template.</summary>
    <Fact>
    Public Sub SmsTemplateAddsAfterARefusedDuplicate()
        Exec("delete from SmsTemplate")
        ' A template with the first name in the loop is already present, so that save is refused.
        Exec("insert into SmsTemplate values ('InbDup','x')")
        Main().mnuSmsTemplate.PerformClick()
        Dim f = ObjSmsTemp
        ' The same add and save steps run for both names. The first is refused, and the second
        ' must still save.
        For Each name In {"InbDup", "InbNew"}
            Click(f, "cmdadd_Click")
            Ctl(f, "txtTempName").Text = name
            f.txtValue.Text = "v"
            Click(f, "cmdsave_Click")
        Next
        ' The second name was saved and no second InbDup row was made.
        Assert.Equal({"InbDup", "InbNew"}, Rows("select TemplateName from SmsTemplate order by TemplateName").Select(Function(r) CStr(r(0))))
        f.Close()
        Assert.Equal("Template Name already Exists. | Record Saved", Answered())
    End Sub
End Class
