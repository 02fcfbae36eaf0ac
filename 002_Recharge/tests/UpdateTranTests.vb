Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Recharge Information (frmUpdateTran) opened from the main window on Channel7: its lists, search,
''' delete and export, the status changes with their charges, refunds and notify rows, ReSend through
''' the program's own listener, SearchInInbox, and the auto corrections (asked and unattended).
''' </summary>
Public Class UpdateTranTests
    Private TimerStarted As Boolean

    Public Sub New()
        Main()
        Exec("delete from rechargetable where Channel='Channel7' or AutoNo between 97000 and 97999 or UserName='utuser'")
        Exec("delete from notify where AutoNo between 97000 and 97999")
        Exec("delete from Received where AutoNo between 97000 and 97999")
        Exec("delete from CreditDetail where UserName='utuser'")
        Exec("delete from DebitDetail where UserName='utuser'")
        Exec("delete from UserInfo where UName='utuser'")
        Exec("insert into UserInfo values ('utuser','7000000971',9701,'Retailer','',500)")
        Exec("update ChannelBalance set Balance=1000 where ChannelId='Channel7'")
        ' The rows here are put in behind FindNextNo's back, so its cached numbers start afresh.
        AutoNoDictionary.Clear()
        Answered()
    End Sub

    ''' <summary>A Channel7 recharge of utuser (mobile 97 and its number unless given), made today.</summary>
    Private Sub Row(ByVal no As Integer, ByVal status As String, ByVal amount As Integer, ByVal simBal As Double, Optional ByVal at As Date = Nothing, Optional ByVal service As String = "UtAir", Optional ByVal clientId As String = " ")
        If at = Nothing Then at = Today.AddHours(1)
        Exec("insert into rechargetable values (?,'Sim',' ',' ',?,'RC',?,'Channel7',?,0,?,'3','4',?,' ',' ',?,' ',' ',?,'utuser',?,0)", no, service, amount, status, simBal, at, clientId, at, "97" & no)
    End Sub

    ''' <summary>The screen as the menu opens it for Channel7 (its timer held, but for the timer's test).</summary>
    Private Function Open() As frmUpdateTran
        Main().cmbChannel.SelectedItem = "Channel7"
        Main().mnuUpdateTran.PerformClick()
        Application.DoEvents()
        TimerStarted = ObjRecharge.TimerRechargeInfo.Enabled
        ObjRecharge.TimerRechargeInfo.Stop()
        Return ObjRecharge
    End Function

    ''' <summary>Rows given as "AutoNo S|T Amount SimBalance", at the given time.</summary>
    Private Sub Rows(ByVal at As Date, ByVal ParamArray rs() As String)
        For Each r In rs
            Dim v = r.Split(" "c)
            Row(v(0), If(v(1) = "S", "Success", "Timeout"), v(2), v(3), at)
        Next
    End Sub

    Private Function Listed(ByVal u As frmUpdateTran) As String
        Return String.Join(" ", From li As ListViewItem In u.lsvinbox.Items Select li.SubItems(1).Text)
    End Function

    Private Sub Check(ByVal u As frmUpdateTran, ByVal ParamArray nos() As Integer)
        For Each li As ListViewItem In u.lsvinbox.Items
            li.Checked = nos.Contains(CInt(li.SubItems(1).Text))
        Next
    End Sub

    Private Function Status(ByVal no As Integer) As String
        Return Scalar("select Status from rechargetable where AutoNo=?", no) & " " & Scalar("select SimBalance from rechargetable where AutoNo=?", no)
    End Function

    Private Function Money() As String
        Return Scalar("select Balance from ChannelBalance where ChannelId='Channel7'") & " " & Scalar("select Balance from UserInfo where UName='utuser'")
    End Function

    ''' <summary>
    ''' Clicks a button that asks Yes/No first, answering Yes as the operator does.
    ''' </summary>
    Private Sub Confirmed(ByVal u As frmUpdateTran, ByVal handler As String)
        Yes(Sub() Click(u, handler))
    End Sub

    <Fact>
    Public Sub ListsTodayAndAllSortsAndPreviewsTheCheckedRow()
        Row(97001, "Success", 50, 1000)
        Row(97002, "Timeout", 30, 0)
        Row(97003, "Timeout", 20, 0, Today.AddDays(-2).AddHours(1))
        Dim u = Open()
        Assert.Equal("97002 97001", Listed(u))
        Assert.Equal("2 Record(s)", u.lblRecords.Text)
        Assert.Equal(Color.Firebrick, u.lsvinbox.Items(1).BackColor)
        Assert.NotEqual(Color.Firebrick, u.lsvinbox.Items(0).BackColor)
        Click(u, "alltool_Click")
        Assert.Equal("97003 97002 97001", Listed(u))
        Invoke(u, "lsvinbox_ColumnClick", Nothing, New ColumnClickEventArgs(5))
        Assert.Equal("97003 97002 97001", Listed(u))
        Invoke(u, "lsvinbox_ColumnClick", Nothing, New ColumnClickEventArgs(5))
        Assert.Equal("97001 97002 97003", Listed(u))
        Assert.Equal("arrow-down.gif", u.lsvinbox.Columns(5).ImageKey)
        Click(u, "canceltool_Click")
        Check(u, 97002)
        Assert.StartsWith("9797002;   UtAir;   RC;   30;   Channel7;   Timeout;", u.txtmessage.Text.Trim())
        Assert.Equal(Color.Navy, u.lsvinbox.CheckedItems(0).BackColor)
        Click(u, "cmdclose_Click")
        Assert.False(u.Visible)
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub SearchFiltersByDatesServiceStatusUserMobileAndType()
        Row(97011, "Timeout", 30, 0)
        Row(97012, "Success", 40, 0, service:="UtVod")
        Row(97013, "Success", 50, 0, Today.AddDays(-3).AddHours(1))
        Dim u = Open()
        Click(u, "serachtool_Click")
        Assert.True(u.Panel1.Visible)
        u.dtpfrom.Value = Today.AddDays(-4)
        u.dtpto.Value = Today.AddDays(-1)
        Assert.Equal(Today.AddDays(-4).ToShortDateString, u.txtdtfrom.Text)
        Click(u, "cmdsearch_Click")
        Assert.Equal("97013", Listed(u))
        Click(u, "serachtool_Click")
        u.cmbservice.Text = "UtAir"
        u.cmbStatus.Text = "Timeout"
        Click(u, "cmdsearch_Click")
        Assert.Equal("97011", Listed(u))
        Click(u, "serachtool_Click")
        u.cmbUser.Text = "utuser"
        u.txtMob.Text = "9797011"
        u.cmbsertype.Text = "RC"
        Click(u, "cmdsearch_Click")
        Assert.Equal("97011", Listed(u))
        Click(u, "canceltool_Click")
        Click(u, "serachtool_Click")
        u.txtMob.Text = "9797012"
        Click(u, "cmdsearch_Click")
        Assert.Equal("97012", Listed(u))
        u.Close()
        Assert.Equal("", Answered())
    End Sub

    ''' <summary>
    ''' On a day-first machine the dates picked search those days, and a date mistyped in its box is
    ''' refused with a message.
    ''' </summary>
    <Fact>
    Public Sub SearchReadsDatesAsTheMachineWritesThem()
        Row(97014, "Success", 60, 0, #2/3/2025 1:00:00 AM#)
        Dim u = Open()
        DayFirst(Sub()
            Click(u, "serachtool_Click")
            u.dtpfrom.Value = #2/3/2025#
            u.dtpto.Value = #2/3/2025#
            Assert.Equal("03/02/2025", u.txtdtfrom.Text)
            Click(u, "cmdsearch_Click")
            Assert.Equal("97014", Listed(u))
            Click(u, "serachtool_Click")
            u.txtdtfrom.Text = "31/31/2025"
            u.txtdtto.Text = "03/02/2025"
            Click(u, "cmdsearch_Click")
            Assert.Equal("Enter a valid Date.", Answered())
        End Sub)
        u.Close()
    End Sub

    ''' <summary>One date alone, or only "---All---", leaves the channel as the search's one condition.</summary>
    <Fact>
    Public Sub SearchWithOneDateOrOnlyAllListsTheChannel()
        Row(97011, "Timeout", 30, 0)
        Row(97013, "Success", 50, 0, Today.AddDays(-3).AddHours(1))
        Dim u = Open()
        Click(u, "serachtool_Click")
        u.txtdtfrom.Text = Today.ToShortDateString
        Click(u, "cmdsearch_Click")
        Assert.Equal("97013 97011", Listed(u))
        Click(u, "serachtool_Click")
        u.cmbservice.Text = "---All---"
        Click(u, "cmdsearch_Click")
        Assert.Equal("97013 97011", Listed(u))
        u.Close()
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedRows()
        Row(97021, "Timeout", 30, 0)
        Row(97022, "Success", 40, 0)
        Dim u = Open()
        Check(u, 97021)
        Confirmed(u, "deletetool_Click")
        Assert.Equal("97022", Listed(u))
        Assert.Equal(0, Scalar("select count(*) from rechargetable where AutoNo=97021"))
        u.Close()
    End Sub

    ''' <summary>The export the Save dialog starts, to .csv and to .xlsx (through the shipped template).</summary>
    <Fact>
    Public Sub ExportWritesTheListedRows()
        Row(97031, "Timeout", 30, 0)
        Row(97032, "Success", 40, 900)
        Dim u = Open()
        Dim field = Function(name As String) GetType(frmUpdateTran).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim csv = "/tmp/ut-export-" & Process.GetCurrentProcess().Id & ".csv"
        field("filename").SetValue(u, csv)
        Invoke(u, "WriteText")
        Dim lines = IO.File.ReadAllLines(csv)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("9797032,UtAir,RC,40,Channel7,Success,0,900,3,4, , , , ,", lines(1))
        Exec("update rechargetable set SMSText=? where AutoNo=97031", "RC 30, ""9797031""" & vbLf & "thanks")
        Invoke(u, "WriteText")
        Assert.Equal("RC 30, ""9797031""" & vbLf & "thanks", FileRows(csv)(1)(12))
        Dim xlsx = IO.Path.ChangeExtension(csv, "xlsx")
        field("filename").SetValue(u, xlsx)
        field("ext").SetValue(u, "xlsx")
        Dim other = OtherExcel()
        Try
            Invoke(u, "WriteExcel")
            Assert.False(other.WaitForExit(500))
        Finally
            other.Kill()
        End Try
        Dim sheet = New Microsoft.Office.Interop.Excel.ApplicationClass().Workbooks.Open(xlsx).ActiveSheet
        Assert.Equal("9797032 Success 9797031", sheet.Range("A2").Text & " " & sheet.Range("F2").Text & " " & sheet.Range("A3").Text)
        IO.File.Delete(csv)
        IO.File.Delete(xlsx)
        u.Close()
    End Sub

    ''' <summary>Clicks Export and names the file in its Save dialog, as the user does.</summary>
    Private Sub Export(ByVal u As frmUpdateTran, ByVal path As String)
        Dim dialog = GetType(CommonDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim pick As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler pick.Tick, Sub()
                                  Dim f As Form = dialog.GetValue(u.SaveFileDialog1)
                                  If f IsNot Nothing AndAlso f.Visible Then
                                      pick.Stop()
                                      u.SaveFileDialog1.FileName = path
                                      f.DialogResult = DialogResult.OK
                                  End If
                              End Sub
        Click(u, "exporttool_Click")
        pick.Dispose()
    End Sub

    ''' <summary>An export that cannot be written (its folder is gone) says so, and not Export Completed.</summary>
    <Fact>
    Public Sub ExportThatFailsSaysSo()
        Row(97033, "Timeout", 30, 0)
        Dim u = Open()
        For Each ext In {"csv", "txt", "xlsx"}
            Export(u, "/tmp/ut-no-such-folder/export." & ext)
            Dim said = Answered()
            Assert.Contains("ut-no-such-folder", said)
            Assert.DoesNotContain("Export Completed", said)
        Next
        u.Close()
    End Sub

    <Fact>
    Public Sub InProcessBecomesPendingFailedOrTimeoutWithItsCharge()
        Row(97041, "InProcess", 30, 0)
        Row(97042, "InProcess", 40, 0)
        Row(97043, "InProcess", 50, 0)
        Row(97044, "InProcess", 60, 0)
        Dim u = Open()
        Check(u, 97041)
        Confirmed(u, "btnPending_Click")
        Check(u, 97042)
        Confirmed(u, "btnInProcess_Click")
        Check(u, 97043)
        Confirmed(u, "btnInpToTimeout_Click")
        Check(u, 97044)
        Confirmed(u, "btnInpToSuccess_Click")
        Assert.Equal("Pending 0 | Failed 0 | Timeout 0 | Success 0", String.Join(" | ", {97041, 97042, 97043, 97044}.Select(AddressOf Status)))
        Assert.Equal("890 390", Money())
        Assert.Equal("950 890", Scalar("select ChannelBalance from rechargetable where AutoNo=97043") & " " & Scalar("select ChannelBalance from rechargetable where AutoNo=97044"))
        Assert.Equal("9797043*UtAir*50 9797044*UtAir*60", String.Join(" ", From n In {97043, 97044} Select Scalar("select Remark from DebitDetail where RechargeId=?", n)))
        Assert.Equal(2, Scalar("select count(*) from notify where AutoNo in (97042, 97044)"))
        Assert.Equal("Timeout", u.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = "97043").SubItems(7).Text)
        u.Close()
    End Sub

    ''' <summary>
    ''' A checked InProcess row the channel has not yet given its process time stops Success and Timeout:
    ''' each says so and lists the row it already charged as changed, so a second click charges it no more.
    ''' </summary>
    <Fact>
    Public Sub InProcessChangeThatStopsSaysSoAndListsWhatChanged()
        Row(97046, "InProcess", 30, 0)
        Row(97047, "InProcess", 50, 0)
        Exec("insert into rechargetable (AutoNo,Service,SerType,Amount,Channel,Status,CurTime,UserName,RechargeMobileNo) values (97045,'UtAir','RC',40,'Channel7','InProcess',?,'utuser','9797045')", Today.AddHours(1))
        Dim u = Open()
        For Each c In {"btnInpToSuccess_Click 97046", "btnInpToTimeout_Click 97047"}
            Dim v = c.Split(" "c)
            For pass = 1 To 2
                Check(u, 97045, CInt(v(1)))
                Confirmed(u, v(0))
                Assert.Contains("'Date'", Answered())
            Next
        Next
        Assert.Equal("Success 0 | Timeout 0 | InProcess 0", String.Join(" | ", {97046, 97047, 97045}.Select(AddressOf Status)))
        Assert.Equal("920 420", Money())
        u.Close()
    End Sub

    <Fact>
    Public Sub TimeoutBecomesSuccessOrFailedWithRefund()
        Row(97051, "Timeout", 30, 0)
        Row(97052, "Timeout", 40, 0)
        Dim u = Open()
        Check(u, 97051)
        Confirmed(u, "btnSuc_Click")
        Check(u, 97052)
        Confirmed(u, "btnFail_Click")
        Assert.Equal("Success 0 | Failed 0", Status(97051) & " | " & Status(97052))
        Assert.Equal("1040 540", Money())
        Assert.Equal("9797052*UtAir*40", Scalar("select Remark from CreditDetail where RechargeId=97052"))
        Assert.Equal(2, Scalar("select count(*) from notify where AutoNo in (97051, 97052)"))
        u.Close()
    End Sub

    <Fact>
    Public Sub SuccessAndFailedSwapWithAndWithoutNotification()
        Row(97061, "Success", 30, 0)
        Row(97062, "Failed", 40, 0)
        Row(97063, "Success", 50, 0)
        Row(97064, "Failed", 60, 0)
        Exec("insert into notify values (97061, true, '', true)")
        Exec("insert into notify values (97062, true, '', true)")
        Dim u = Open()
        Check(u, 97061)
        Confirmed(u, "btnStoFwithNotify_Click")
        Check(u, 97062)
        Confirmed(u, "btnFtoSwithNotify_Click")
        Check(u, 97063)
        Confirmed(u, "btnStoFwithOutNotify_Click")
        Check(u, 97064)
        Confirmed(u, "btnFtoSwithOutNotify_Click")
        Assert.Equal("Failed Success Failed Success", String.Join(" ", From n In {97061, 97062, 97063, 97064} Select Scalar("select Status from rechargetable where AutoNo=?", n)))
        Assert.Equal("980 480", Money())
        Assert.Equal("1030 990 1040 980", String.Join(" ", From n In {97061, 97062, 97063, 97064} Select Scalar("select ChannelBalance from rechargetable where AutoNo=?", n)))
        Assert.Equal(0, Scalar("select count(*) from notify where AutoNo in (97061, 97062) and ReadMsg=true"))
        u.Close()
    End Sub

    ''' <summary>
    ''' ReSend of a Timeout row refunds it, fails it and sends it again to the program's own listener,
    ''' where it arrives as a new Pending request; ReSend Fail only sends a Failed row again.
    ''' </summary>
    <Fact>
    Public Sub ReSendSendsTheRechargeToTheListenerAgain()
        Row(97071, "Timeout", 30, 0, clientId:="cl-97071")
        Row(97072, "Failed", 40, 0)
        Dim u = Open()
        Check(u, 97071)
        Confirmed(u, "btnReProcess_Click")
        Assert.Equal("Failed 0", Status(97071))
        Assert.Equal("1030 530", Money())
        Assert.Equal("9797071*30*UtAir", Scalar("select Remark from CreditDetail where RechargeId=97071"))
        Assert.Equal("UtAir RC 30 utuser", String.Join(" ", From c In {"Service", "SerType", "Amount", "UserName"} Select Scalar("select " & c & " from rechargetable where RechargeMobileNo='9797071' and ClientTransID='cl-97071' and Status='Pending'")))
        Check(u, 97072)
        Confirmed(u, "btnResendFail_Click")
        Assert.Equal("Failed 0", Status(97072))
        Assert.Equal(1, Scalar("select count(*) from rechargetable where RechargeMobileNo='9797072' and Status='Pending'"))
        Exec("update rechargetable set UserName='nobody' where AutoNo=97072")
        Click(u, "canceltool_Click")
        Check(u, 97072)
        Confirmed(u, "btnResendFail_Click")
        Assert.Contains("User is not Register", Answered())
        ' A third request still arrives: each answer read is closed, so none holds a connection.
        Exec("update rechargetable set UserName='utuser' where AutoNo=97072")
        Click(u, "canceltool_Click")
        Check(u, 97072)
        Confirmed(u, "btnResendFail_Click")
        Assert.Equal(2, Scalar("select count(*) from rechargetable where RechargeMobileNo='9797072' and Status='Pending'"))
        u.Close()
    End Sub

    ''' <summary>
    ''' ReSend for a user with no mobile number to text back, or of a user no longer registered, says so,
    ''' and lists the rows it refunded as Failed, so a second click refunds them no more; ReSend Fail
    ''' says so too.
    ''' </summary>
    <Fact>
    Public Sub ReSendThatStopsSaysSoAndListsWhatChanged()
        Row(97073, "Timeout", 30, 0)
        Row(97074, "Failed", 40, 0)
        Exec("update UserInfo set MobileNo='' where UName='utuser'")
        Dim u = Open()
        For pass = 1 To 2
            Check(u, 97073)
            Confirmed(u, "btnReProcess_Click")
        Next
        Assert.Contains("'Long'", Answered())
        Assert.Equal("Failed 0", Status(97073))
        Assert.Equal("1030 530", Money())
        Check(u, 97074)
        Confirmed(u, "btnResendFail_Click")
        Assert.Contains("'Long'", Answered())
        Exec("update UserInfo set MobileNo='7000000971' where UName='utuser'")
        Row(97075, "Timeout", 20, 0)
        Exec("update rechargetable set UserName='nobody' where AutoNo=97075")
        Row(97076, "Timeout", 10, 0)
        Click(u, "canceltool_Click")
        For pass = 1 To 2
            Check(u, 97075, 97076)
            Confirmed(u, "btnReProcess_Click")
            Assert.Contains("User is not Register", Answered())
        Next
        Assert.Equal("Failed 0 | Timeout 0", Status(97076) & " | " & Status(97075))
        Assert.Equal("1040 540", Money())
        u.Close()
    End Sub

    <Fact>
    Public Sub SearchInInboxFillsTheMainWindowsSrchTab()
        Row(97081, "Timeout", 30, 0)
        Row(97082, "Timeout", 40, 0)
        For Each no In {97081, 97082}
            Exec("insert into Received values (?,'dealer',?,?,'Channel7',0)", no, "RC 97" & no & " " & (no - 97078) * 10, Now)
        Next
        Dim u = Open()
        Click(u, "SrchInbox_Click")
        Assert.Equal("Please Select atleast one record to Search In Inbox.", Answered())
        Check(u, 97082)
        Click(u, "SrchInbox_Click")
        Assert.Equal("9797082 40", Main().txtSrchMob.Text & " " & Main().txtSrchAmnt.Text)
        Assert.Same(Main().Srch, Main().TabControl1.SelectedTab)
        Assert.Equal(0, u.lsvinbox.CheckedItems.Count)
        Assert.Equal("97082", String.Join(" ", From li As ListViewItem In Main().lsvSrch.Items Select li.Text))
        Check(u, 97081)
        Click(u, "SrchInbox_Click")
        Assert.Equal("97081", String.Join(" ", From li As ListViewItem In Main().lsvSrch.Items Select li.Text))
        Main().TabControl1.SelectedIndex = 0
        u.Close()
    End Sub

    ''' <summary>
    ''' The four asked scans, each on its own run of Timeouts between two Successes, followed by one
    ''' newer Success (so the run ends at the second-newest row, the window the scans used to skip):
    ''' Auto Correction 1 (four rows) all succeeded, 3 (five rows) one failed and two succeeded, 4 (six
    ''' rows) all failed, 2 (four rows) one of each.
    ''' </summary>
    <Fact>
    Public Sub AskedScansSettleTimeoutsFromTheSimBalanceDrop()
        Dim u = Open()
        Rows(Today.AddHours(1), "97101 S 10 1000", "97102 T 50 0", "97103 T 20 0", "97104 S 30 900", "97105 S 5 895")
        Confirmed(u, "btnSyn_Click")
        Assert.Equal("Success 950 | Success 930", Status(97102) & " | " & Status(97103))
        Assert.Contains("Auto Correction done for 1 Slots" & vbCrLf & vbCrLf & "Decision Taken on 1 out of 1", Answered())
        Rows(Today.AddHours(1), "97111 S 10 2000", "97112 T 50 0", "97113 T 20 0", "97114 T 40 0", "97115 S 30 1910", "97116 S 5 1905")
        Confirmed(u, "btnAuto5_Click")
        Assert.Equal("Failed 2000 | Success 1980 | Success 1940", Status(97112) & " | " & Status(97113) & " | " & Status(97114))
        Rows(Today.AddHours(1), "97121 S 10 3000", "97122 T 10 0", "97123 T 20 0", "97124 T 30 0", "97125 T 40 0", "97126 S 50 2950", "97127 S 5 2945")
        Confirmed(u, "btnAuto6_Click")
        Assert.Equal("Failed 3000 Failed 3000 Failed 3000 Failed 3000", String.Join(" ", {97122, 97123, 97124, 97125}.Select(AddressOf Status)))
        Rows(Today.AddHours(1), "97131 S 10 4000", "97132 T 25 0", "97133 T 15 0", "97134 S 10 3965", "97135 S 5 3960")
        Confirmed(u, "btnAuto4_Click")
        Assert.Equal("Success 3975 | Failed 3975", Status(97132) & " | " & Status(97133))
        Assert.Equal("1165 665", Money())
        Assert.Equal(6, Scalar("select count(*) from CreditDetail where UserName='utuser' and Remark like '97971%*UtAir*%'"))
        Assert.Equal("Failed", u.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = "97133").SubItems(7).Text)
        u.Close()
    End Sub

    ''' <summary>
    ''' The timer the screen starts runs the unattended scans every AutoCorrectBalTimer ticks over today's
    ''' rows: AutoCorrect2 (four rows) finds one run all failed and leaves one the drop explains two ways,
    ''' AutoCorrect3 (five rows) finds all succeeded, AutoCorrect4 (six rows) one failed and three
    ''' succeeded; each logs into txtlog, the list reloads. Two rows that came in as the listener stores
    ''' them (InProcess, no SimBalance) stop no scan and are settled by the run after they turn Timeout.
    ''' </summary>
    <Fact>
    Public Sub TimerRunsTheUnattendedScansOverTodaysRows()
        Dim at = Now.AddSeconds(-30)
        Rows(at, "97201 S 10 4000", "97202 T 25 0", "97203 T 15 0", "97204 S 10 3990", "97205 S 5 3985")
        Rows(at, "97211 S 10 2000", "97212 T 50 0", "97213 T 20 0", "97214 T 40 0", "97215 S 30 1860", "97216 S 5 1855")
        Rows(at, "97221 S 10 3000", "97222 T 10 0", "97223 T 20 0", "97224 T 30 0", "97225 T 40 0", "97226 S 50 2870", "97227 S 5 2865")
        Rows(at, "97241 S 10 4000", "97242 T 25 0", "97243 T 25 0", "97244 S 10 3965", "97245 S 5 3960")
        Rows(at, "97231 S 10 500", "97234 S 40 410")
        For Each r In {"97232 20", "97233 30"}
            Dim v = r.Split(" "c)
            Exec("insert into rechargetable (AutoNo,Service,SerType,Amount,Channel,Status,CurTime,UserName,RechargeMobileNo) values (?,'UtAir','RC',?,'Channel7','InProcess',?,'utuser',?)", v(0), v(1), at, "97" & v(0))
        Next
        Dim u = Open(), firstRun = ""
        Assert.True(TimerStarted)
        txtlog(7) = ""
        GetAutoCorrectBalTimer = 0
        AutoCorrectBalTimer = 2
        Try
            Invoke(u, "TimerRechargeInfo_Tick", Nothing, EventArgs.Empty)
            Assert.Equal("Timeout 0", Status(97212))
            Invoke(u, "TimerRechargeInfo_Tick", Nothing, EventArgs.Empty)
            Assert.Equal("InProcess 0", Status(97232))
            firstRun = txtlog(7)
            Exec("update rechargetable set Status='Timeout' where AutoNo in (97232,97233)")
            Invoke(u, "TimerRechargeInfo_Tick", Nothing, EventArgs.Empty)
            Invoke(u, "TimerRechargeInfo_Tick", Nothing, EventArgs.Empty)
        Finally
            AutoCorrectBalTimer = 0
        End Try
        Assert.Equal("Failed 4000 | Failed 4000 | Timeout 0 | Timeout 0", String.Join(" | ", {97202, 97203, 97242, 97243}.Select(AddressOf Status)))
        Assert.Equal("Success 1950 | Success 1930 | Success 1890", Status(97212) & " | " & Status(97213) & " | " & Status(97214))
        Assert.Equal("Success 2990 | Failed 2990 | Success 2960 | Success 2920", String.Join(" | ", {97222, 97223, 97224, 97225}.Select(AddressOf Status)))
        Assert.Equal("Success 480 | Success 450", Status(97232) & " | " & Status(97233))
        Assert.Equal("1060 560", Money())
        Assert.StartsWith("Auto Correction done for 1 Slots" & vbCrLf & vbCrLf & "Decision Taken on 1 out of 1", firstRun)
        Assert.Contains("Auto Correction done for 2 Slots" & vbCrLf & vbCrLf & "Decision Taken on 1 out of 2" & vbCrLf & vbCrLf & "Decision Not Taken on 1 out of 2", firstRun)
        Assert.Equal("Success", u.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = "97212").SubItems(7).Text)
        Assert.Equal(0, GetAutoCorrectBalTimer)
        u.Close()
        Assert.Equal("", Answered())
    End Sub
End Class
