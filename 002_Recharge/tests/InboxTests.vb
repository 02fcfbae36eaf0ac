Imports System.Reflection

''' <summary>
''' Helpers of the inbox and notification tests.
''' </summary>
Module InboxHelpers
    ''' <summary>
    ''' Joins one column's cell text from every row, in the list's current order, with commas.
    ''' Column indexes count from 0 over SubItems, so a column holding "5002" and then "5001" gives
    ''' "5002,5001". Tests compare order and content with one string.
    ''' </summary>
    Function Texts(ByVal lv As ListView, ByVal column As Integer) As String
        Return String.Join(",", lv.Items.Cast(Of ListViewItem)().Select(Function(li) li.SubItems(column).Text))
    End Function

    ''' <summary>
    ''' Binds the five values to the "?" markers by position, so the argument order must follow the
    ''' column list. With read left at False the row starts unread.
    ''' </summary>
    Sub AddReceived(ByVal mobile As String, ByVal message As String, ByVal time As Date, ByVal channel As String, Optional ByVal read As Boolean = False)
        Exec("insert into Received (MobileNo,Message,CreatedDtTime,Channel,ReadMsg) values (?,?,?,?,?)", mobile, message, time, channel, read)
    End Sub

    ''' <summary>A recharge of user inbuser on Channel5 to mobile "98" and the amount; its AutoNo.</summary>
    Function AddRecharge(ByVal service As String, ByVal amount As Integer, ByVal status As String, ByVal time As Date) As Integer
        ' Columns not under test get fixed values. The recharged number is "98" joined with the
        ' amount, so an amount of 20 gives "9820". The one time fills both ProcessTime and
        ' CurTime.
        Exec("insert into rechargetable (SimOrSMS,SendSms,SMSTo,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,ProcessTime,SimTransId,TransId,ClientTransID,SMSText,SMSFrom,CurTime,UserName,RechargeMobileNo,ReProcess_Count) values ('Sim','','121',?,'Pre',?,'Channel5',?,0,0,'1','2',?,'S','T','C','text','9000000001',?,'inbuser',?,0)",
             service, amount, status, time, time, "98" & amount)
        ' Takes the largest AutoNo as the new row's number. This holds only while AutoNo grows
        ' with each insert and nothing else inserts in between.
        Return CInt(Rows("select max(AutoNo) from rechargetable")(0)(0))
    End Function

    ''' <summary>The channel inbox the main window opens for the channel chosen at its top.</summary>
    Function OpenInbox(ByVal channel As String) As frmInbox
        ' The channel must be selected before the menu click, because the inbox opened by the
        ' click is for the channel chosen at that moment.
        Main().cmbChannel.SelectedItem = channel
        Main().mnuInbox.PerformClick()
        ' Lets queued window messages run before the form is read, so the list is filled by the
        ' time the test looks at it.
        Application.DoEvents()
        Return ObjInbox
    End Function

    ''' <summary>A control of a form by its name.</summary>
    Function Ctl(ByVal f As Form, ByVal name As String) As Control
        ' Find with True also searches nested containers. Single throws when no control or more
        ' than one control has that name, so a renamed control fails here rather than later.
        Return f.Controls.Find(name, True).Single()
    End Function

    Function TempFile(ByVal ext As String) As String
        ' The "N" format gives the Guid's 32 hex digits without dashes, so each call yields a new
        ' path in the temp folder.
        Return IO.Path.Combine(IO.Path.GetTempPath(), "inboxtest" & Guid.NewGuid().ToString("N") & "." & ext)
    End Function
End Module

''' <summary>
''' The channel inbox (frmInbox, with the reply parser's training) and the all-channel inbox
''' (frmInboxRecharge), opened from the main window.
''' </summary>
Public Class InboxTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. Emptying Received
    ''' makes the lists depend only on the test's own rows. Calling Answered here discards messages
    ''' left by earlier code, so each test's Answered check covers only its own steps.
    ''' </summary>
    Public Sub New()
        Main()
        Exec("delete from Received")
        Answered()
    End Sub

    <Fact>
    Public Sub ChannelInboxShowsTodaysMessagesOfItsChannel()
        AddReceived("5001", "first msg", Now, "Channel5", True)
        AddReceived("5002", "second msg", Now, "Channel5")
        AddReceived("5001", "old msg", Now.AddDays(-20), "Channel5")
        AddReceived("5003", "elsewhere", Now, "Channel6")
        Dim f = OpenInbox("Channel5")
        ' Of the four rows, only the two from today on Channel5 are listed, and the later insert
        ' comes first: 5002, then 5001.
        Assert.Equal("5002,5001", Texts(f.lsvinbox, 2))
        ' Column 6 holds the read flag: 5002 was added unread and 5001 read.
        Assert.Equal("False,True", Texts(f.lsvinbox, 6))
        Assert.Equal("2 Record(s)", f.lblRecords.Text)
        ' Checking one row (here 5001, the second one) puts its message into the message box.
        f.lsvinbox.Items(1).Checked = True
        Assert.Equal("first msg", f.txtmessage.Text)
        ' Checking all rows checks both of them and empties the message box, since no single
        ' message is chosen.
        f.chkall.Checked = True
        Assert.Equal(2, f.lsvinbox.CheckedItems.Count)
        Assert.Equal("", f.txtmessage.Text)
        ' SortRecord is private, so it is called through reflection with column 2, the mobile
        ' number. It orders 5001 before 5002.
        Invoke(f, "SortRecord", 2)
        Assert.Equal("5001,5002", Texts(f.lsvinbox, 2))
        f.Close()
        ' An empty result means no message box appeared during the test.
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub ChannelInboxMarksUnreadAndDeletes()
        AddReceived("5001", "keep", Now, "Channel5", True)
        AddReceived("5002", "drop", Now, "Channel5", True)
        Dim f = OpenInbox("Channel5")
        ' Row 1 is "keep", since the later insert is listed first.
        f.lsvinbox.Items(1).Checked = True
        Click(f, "btnUnread_Click")
        ' Only the checked row turns unread: "drop" stays True and "keep" becomes False.
        Assert.Equal("True,False", Texts(f.lsvinbox, 6))
        f.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(f, "deletetool_Click"))
        Assert.Equal("Really  want to Delete Checked Records?", Answered())
        ' Only "drop" goes, both from the list and from the table.
        Assert.Equal("keep", Texts(f.lsvinbox, 3))
        Assert.Equal("keep", String.Join(",", Rows("select Message from Received").Select(Function(r) r(0))))
        ' The row left has ReadMsg false, so the unread mark was written to the table and not only
        ' to the list.
        Assert.False(CBool(Rows("select ReadMsg from Received")(0)(0)))
        f.Close()
    End Sub

    <Fact>
    Public Sub ChannelInboxSearchesShowsAllAndCounts()
        AddReceived("5001", "Recharge done", Now, "Channel5")
        AddReceived("5002", "hello", Now, "Channel5")
        AddReceived("5001", "Old recharge", Now.AddDays(-20), "Channel5")
        AddReceived("5001", "other channel", Now, "Channel6")
        Dim f = OpenInbox("Channel5")
        Click(f, "serachtool_Click")
        Assert.True(f.Panel1.Visible)
        ' "001" matches 5001 as part of the number. The 20-day-old row is found too, so a mobile
        ' search is not limited to today. The Channel6 row stays out.
        f.txtmobile.Text = "001"
        Click(f, "cmdsearch_Click")
        ' The search result lists the older row first.
        Assert.Equal("Old recharge,Recharge done", Texts(f.lsvinbox, 3))
        Click(f, "serachtool_Click")
        f.dtpfrom.Value = Now.AddDays(-30)
        f.dtpto.Value = Now.AddDays(-10)
        ' The range from 30 to 10 days back holds only the old row. "RECHARGE" still matches "Old
        ' recharge" whatever the case of the letters.
        f.txtmes.Text = "RECHARGE"
        Click(f, "cmdsearch_Click")
        Assert.Equal("Old recharge", Texts(f.lsvinbox, 3))
        Click(f, "serachtool_Click")
        f.txtdtfrom.Text = "not a date"
        f.txtdtto.Text = Now.ToShortDateString
        Click(f, "cmdsearch_Click")
        ' Text in the typed date boxes that does not parse as a date is refused with this message.
        Assert.Equal("Enter a valid Date.", Answered())
        Click(f, "alltool_Click")
        ' All lists every Channel5 row of any date: three rows.
        Assert.Equal("3 Record(s)", f.lblRecords.Text)
        Click(f, "counttool_Click")
        ' The count covers only today's rows of the channel, so 5001 counts once even though All
        ' shows two of its rows. Items are sorted by number before joining, so the grid's own
        ' order does not matter.
        Assert.Equal("5001:1,5002:1", String.Join(",", f.lsvcount.Items.Cast(Of ListViewItem)().OrderBy(Function(li) li.Text).Select(Function(li) li.Text & ":" & li.SubItems(1).Text)))
        f.Close()
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub SearchWithOnlyOneDateAsksForDetailsInBothInboxes()
        AddReceived("5001", "today", Now, "Channel5")
        Dim f = OpenInbox("Channel5")
        Click(f, "serachtool_Click")
        f.txtdtfrom.Text = Now.ToShortDateString
        Click(f, "cmdsearch_Click")
        ' A search with only one of the two typed dates and no other detail is refused, and the
        ' list is left as it was.
        Assert.Equal("Enter Details for Proper Search.", Answered())
        Assert.Equal("today", Texts(f.lsvinbox, 3))
        f.Close()
        ' The all-channel inbox opens from its own menu item and needs no channel selection.
        Main().mnuInboxRecharge.PerformClick()
        Dim g = ObjInboxRecharge
        Click(g, "serachtool_Click")
        g.txtdtto.Text = Now.ToShortDateString
        Click(g, "cmdsearch_Click")
        Assert.Equal("Enter Details for Proper Search.", Answered())
        Assert.Equal("today", Texts(g.lsvinbox, 3))
        g.Close()
    End Sub

    <Fact>
    Public Sub ChannelInboxExportsTextAndExcel()
        ' This message holds a comma, to test how the text export separates fields.
        AddReceived("5002", "hi, there", Now, "Channel5")
        AddReceived("5001", "hi there", Now, "Channel5", True)
        Dim f = OpenInbox("Channel5")
        Dim csv = TempFile("csv")
        ' The form's private filename field is set directly and WriteText is invoked through
        ' reflection, so no file dialog is involved.
        SetField(f, "filename", csv)
        Invoke(f, "WriteText")
        Dim lines = IO.File.ReadAllLines(csv)
        Assert.Equal("Mobile No,Message,Created Date Time,Channel,Read", lines(0))
        ' The first data row is 5001, the later insert, as in the list. Its date is the table
        ' value turned to text.
        Assert.Equal("5001,hi there," & Rows("select CreatedDtTime from Received where MobileNo='5001'")(0)(0) & ",Channel5,True", lines(1))
        ' FileRows skips the header, so index 1 is the second data row. "hi, there" comes back as
        ' one field, so the writer keeps the comma inside it.
        Assert.Equal({"5002", "hi, there"}, FileRows(csv)(1).Take(2))
        Dim xlsx = TempFile("xlsx")
        SetField(f, "filename", xlsx)
        ' The ext field goes with filename, so the Excel path gets the file type along with the
        ' name.
        SetField(f, "ext", "xlsx")
        Invoke(f, "WriteExcel")
        ' The written workbook is read back through Excel interop, which needs Excel on the
        ' machine.
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(xlsx)
        Dim used = book.ActiveSheet.UsedRange
        Assert.Equal("Mobile No", CStr(used.Cells(1, 1).Text))
        ' Row 2, column 2 is the first data row's message, in the same order as the text export.
        Assert.Equal("hi there", CStr(used.Cells(2, 2).Text))
        book.Close()
        ' A failed export reaches the Export button's handler, which shows it instead of "Export Completed".
        SetField(f, "filename", IO.Path.Combine(IO.Path.GetTempPath(), "no such folder", "inbox.xlsx"))
        ' Invoking through reflection wraps the exception thrown by the failed save in a
        ' TargetInvocationException.
        Assert.Throws(Of TargetInvocationException)(Sub() Invoke(f, "WriteExcel"))
        f.Close()
    End Sub

    ''' <summary>
    ''' Load To Dictionary on a reply, edited into a pattern and filed as a Success Grammer: the
    ''' service's MessageParser row gains it, the dictionary is reloaded, and the operator reply
    ''' reader then reads a new reply of that shape as a success.
    ''' </summary>
    <Fact>
    Public Sub TeachingTheParserMakesItReadNewRepliesOfThatShape()
        Exec("delete from cominfo where channel='Channel5'")
        ' Channel5 is set up as an Sms channel with an empty SimApp.
        Exec("insert into cominfo (channel,SimSms,SimApp) values ('Channel5','Sms','')")
        Exec("delete from SmsSetting where SmsApplication='InbTel'")
        ' The SmsSetting row ties sender 59988 to the service InbTel.
        Exec("insert into SmsSetting (SmsApplication,SmsFrom) values ('InbTel','59988')")
        Exec("delete from MessageParser where Service='InbTel'")
        ' InbTel gets a MessageParser row with no grammar yet, which gives the training a row to
        ' fill.
        Exec("insert into MessageParser (Service) values ('InbTel')")
        ' The reply comes from 59988, so its service is found as InbTel, as the panel shows below.
        AddReceived("59988", "RC OK: Rs 100 to 9123456789 done, bal 900.50, ref AB123", Now, "Channel5")
        Dim f = OpenInbox("Channel5")
        Dim reply = "RC OK: Rs 250 to 9000011111 done, bal 650.50, ref ZX9Q"
        ' Before training, the reader does not recognise a reply of this shape and returns an
        ' empty string.
        Assert.Equal("", New frmFunction().ChckDictionary("InbTel", reply))
        f.lsvinbox.Items(0).Checked = True
        Click(f, "Load2Dic_Click")
        Assert.True(f.PnlMsgParser.Visible)
        Assert.Equal("InbTel", f.txtSerDict.Text)
        Assert.Equal("RC OK: Rs 100 to 9123456789 done, bal 900.50, ref AB123", f.txtDictMess.Text)
        ' Placeholders replace the variable parts of the sample.
        f.txtDictMess.Text = "RC OK: Rs <amt> to <mobileno> done, bal <bal>, ref <txidalpha>"
        f.rdbSuccGram.Checked = True
        Click(f, "btnSub_Click")
        Assert.Equal("Message Loaded To Dictionary", Answered())
        Assert.False(f.PnlMsgParser.Visible)
        Assert.Equal("RC OK: Rs <amt> to <mobileno> done, bal <bal>, ref <txidalpha>", Rows("select SuccessGrammer from MessageParser where Service='InbTel'")(0)(0))
        ' The new reply reads as status, mobile, amount, balance and reference. <mobileno> gives
        ' 9000011111, <amt> gives 250, <bal> gives 650.50 and <txidalpha> gives ZX9Q.
        Assert.Equal("success 9000011111 250 650.50 ZX9Q", New frmFunction().ChckDictionary("InbTel", reply))
        f.Close()
    End Sub

    ''' <summary>
    ''' A SIM channel's service comes from cominfo.SimApp; each category goes to its own column and
    ''' reads as its own outcome; a second sample joins the first with "||"; a service without a
    ''' MessageParser row and a submit without a category are refused.
    ''' </summary>
    <Fact>
    Public Sub ParserCategoriesAndServiceLookups()
        Exec("delete from cominfo where channel in ('Channel6','Channel7')")
        ' Both channels are Sim channels, so their services come from SimApp: InbSim and InbNone.
        Exec("insert into cominfo (channel,SimSms,SimApp) values ('Channel6','Sim','InbSim'),('Channel7','Sim','InbNone')")
        Exec("delete from MessageParser where Service in ('InbSim','InbNone')")
        ' Only InbSim gets a MessageParser row. InbNone is left without one for the refusal at the
        ' end.
        Exec("insert into MessageParser (Service) values ('InbSim')")
        AddReceived("121", "Recharge failed, invalid number", Now, "Channel6")
        AddReceived("121", "Sorry, system busy now", Now, "Channel6")
        AddReceived("121", "Recharge failed, try later", Now, "Channel6")
        Dim f = OpenInbox("Channel6")
        ' Checks the listed row whose message (column 3) equals text, opens the parser panel,
        ' replaces its text with the sample, picks the category and submits.
        Dim teach = Sub(text As String, sample As String, category As RadioButton)
                        f.lsvinbox.Items.Cast(Of ListViewItem)().First(Function(li) li.SubItems(3).Text = text).Checked = True
                        Click(f, "Load2Dic_Click")
                        f.txtDictMess.Text = sample
                        category.Checked = True
                        Click(f, "btnSub_Click")
                    End Sub
        teach("Recharge failed, invalid number", "Recharge failed, invalid number", f.rdbFailMess)
        teach("Recharge failed, try later", "Recharge failed, try later", f.rdbFailMess)
        ' Only the phrase "system busy" is stored, not the whole reply.
        teach("Sorry, system busy now", "system busy", f.rdbSerDwnPhrs)
        Assert.Equal("Message Loaded To Dictionary | Message Loaded To Dictionary | Message Loaded To Dictionary", Answered())
        Dim row = Rows("select FailMessage, ServiceDownPhrase, SuccessGrammer from MessageParser where Service='InbSim'")(0)
        ' The two fail samples are joined with "||" in FailMessage, and SuccessGrammer stays empty
        ' because nothing was taught for it.
        Assert.Equal({"Recharge failed, invalid number||Recharge failed, try later", "system busy", ""}, row.Select(Function(v) CStr(v)))
        Dim ff As New frmFunction
        ' A fail reply gives "failed" with NA and 0 in the fields it has no value for.
        Assert.Equal("failed NA 0 0 NA", ff.ChckDictionary("InbSim", "Recharge failed, try later"))
        ' The stored phrase is found inside a longer reply, which reads as serverdown.
        Assert.Equal("serverdown NA 0 0 NA", ff.ChckDictionary("InbSim", "Network error: system busy, retry"))
        ' A reply that only begins a stored fail sample does not match.
        Assert.Equal("", ff.ChckDictionary("InbSim", "Recharge failed"))
        f.chkall.Checked = False
        f.lsvinbox.Items(0).Checked = True
        Click(f, "Load2Dic_Click")
        ' Submitting without a category is refused.
        Click(f, "btnSub_Click")
        Assert.Equal("Please select atleast one option", Answered())
        f.Close()
        Dim g = OpenInbox("Channel7")
        AddReceived("121", "no parser row", Now, "Channel7")
        ' The Channel7 inbox opened before its row was added, so All reloads the list to show it.
        Click(g, "alltool_Click")
        g.lsvinbox.Items(0).Checked = True
        Click(g, "Load2Dic_Click")
        g.rdbSuccMess.Checked = True
        Click(g, "btnSub_Click")
        ' InbNone has no MessageParser row, so the submit is refused.
        Assert.Equal("Please Add Service to Message Parse Setting.", Answered())
        g.Close()
    End Sub

    <Fact>
    Public Sub AllInboxListsSearchesCountsDeletesAndExports()
        AddReceived("5001", "on five", Now, "Channel5")
        AddReceived("6001", "on six", Now, "Channel6")
        AddReceived("5001", "old one", Now.AddDays(-20), "Channel5")
        Main().mnuInboxRecharge.PerformClick()
        Dim f = ObjInboxRecharge
        ' Today's rows of every channel are listed, the later insert first. The 20-day-old row is
        ' left out.
        Assert.Equal("on six,on five", Texts(f.lsvinbox, 3))
        Assert.Equal("2 Record(s)", f.lblRecords.Text)
        Click(f, "serachtool_Click")
        f.dtpfrom.Value = Now.AddDays(-30)
        f.dtpto.Value = Now.AddDays(-10)
        Click(f, "cmdsearch_Click")
        ' The date range alone finds the old row, whatever its channel.
        Assert.Equal("old one", Texts(f.lsvinbox, 3))
        Click(f, "serachtool_Click")
        f.txtdtfrom.Text = Now.ToShortDateString
        f.txtdtto.Text = "not a date"
        Click(f, "cmdsearch_Click")
        ' A "to" date that does not parse is refused like a "from" date.
        Assert.Equal("Enter a valid Date.", Answered())
        Click(f, "cmdcancel_Click")
        Click(f, "serachtool_Click")
        ' "ON ", trailing space included, matches "on six" and "on five" whatever the case of the
        ' letters.
        f.txtmes.Text = "ON "
        Click(f, "cmdsearch_Click")
        Assert.Equal("on six,on five", Texts(f.lsvinbox, 3))
        Click(f, "alltool_Click")
        Click(f, "counttool_Click")
        ' Here 5001 counts twice, so this inbox's count takes in the old row too, unlike the
        ' channel inbox's count.
        Assert.Equal("5001:2,6001:1", String.Join(",", f.lsvcount.Items.Cast(Of ListViewItem)().OrderBy(Function(li) li.Text).Select(Function(li) li.Text & ":" & li.SubItems(1).Text)))
        f.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(f, "deletetool_Click"))
        ' After the delete the list again shows today's two rows.
        Assert.Equal("on six,on five", Texts(f.lsvinbox, 3))
        Dim csv = TempFile("txt")
        SetField(f, "filename", csv)
        Invoke(f, "WriteText")
        ' A header plus two data rows.
        Assert.Equal(3, IO.File.ReadAllLines(csv).Length)
        AddReceived("6002", "a, b", Now, "Channel6")
        Click(f, "alltool_Click")
        Invoke(f, "WriteText")
        ' After All, the newly added row is the first data row of the export, and its comma stays
        ' inside one field.
        Assert.Equal({"6002", "a, b"}, FileRows(csv)(0).Take(2))
        f.Close()
        ' The delete confirmation was asked only once during the test.
        Assert.Equal("Really  want to Delete Checked Records?", Answered())
    End Sub

    ''' <summary>A search on a machine that writes dates day first, with days that read as months too.</summary>
    <Fact>
    Public Sub AllInboxSearchesDayFirstDates()
        DayFirst(Sub()
            ' The 5th of March has a day of 12 or less, so it would also read as 3 May if the day
            ' and month were swapped. The 4–6 March range must still find it.
            AddReceived("5001", "in march", New Date(2026, 3, 5, 9, 0, 0), "Channel5")
            Main().mnuInboxRecharge.PerformClick()
            Dim f = ObjInboxRecharge
            Click(f, "serachtool_Click")
            f.dtpfrom.Value = New Date(2026, 3, 4)
            f.dtpto.Value = New Date(2026, 3, 6)
            Click(f, "cmdsearch_Click")
            Assert.Equal("in march", Texts(f.lsvinbox, 3))
            f.Close()
        End Sub)
    End Sub

    ''' <summary>The all-channel inbox's read mark and its export after Cancel use ReadMsg.</summary>
    <Fact>
    Public Sub AllInboxMarksReadAndExportsAfterCancel()
        AddReceived("5001", "unread one", Now, "Channel5")
        AddReceived("5002", "unread two", Now, "Channel5")
        Main().mnuInboxRecharge.PerformClick()
        Dim f = ObjInboxRecharge
        ' Row 1 is 5001, since the later insert is listed first.
        f.lsvinbox.Items(1).Checked = True
        Click(f, "markreadtool_Click")
        ' Only the checked row turns read.
        Assert.Equal("False,True", Texts(f.lsvinbox, 6))
        Click(f, "cmdcancel_Click")
        Dim csv = TempFile("csv")
        SetField(f, "filename", csv)
        Invoke(f, "WriteText")
        ' After Cancel, the export lists 5002 first, then 5001.
        Assert.Equal({"Mobile No,Message,Created Date Time,Channel,Read", "5002", "5001"}, IO.File.ReadAllLines(csv).Select(Function(l, i) If(i = 0, l, l.Split(","c)(0))))
        ' The 5001 line ends in True, so the export takes the read mark just set.
        Assert.EndsWith(",True", IO.File.ReadAllLines(csv)(2))
        f.chkall.Checked = True
        ' With all rows checked, the mark reaches both of them.
        Click(f, "markreadtool_Click")
        Assert.Equal("True,True", Texts(f.lsvinbox, 6))
        f.Close()
        Assert.Equal("", Answered())
    End Sub
End Class
