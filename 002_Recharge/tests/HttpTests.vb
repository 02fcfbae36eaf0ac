Imports System.IO
Imports System.Net

''' <summary>
''' The program's own HTTP listener, started with the main window on PortSetting.HttpPort: each page
''' over a real request to it, the watchdog FrmCheckHttp, and the recharge request intake's branches.
''' </summary>
Public Class HttpTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with empty rechargetable and
    ''' Received. It also gets two users: distributor htdist (mobile 7000000201, PIN 2201) and
    ''' dealer htdeal (7000000301, PIN 3301) under it.
    ''' </summary>
    Public Sub New()
        Main()
        Exec("delete from rechargetable")
        Exec("delete from Received")
        Exec("delete from UserInfo")
        Exec("insert into UserInfo values ('htdist','7000000201',2201,'Distributor','htadmin',0)")
        Exec("insert into UserInfo values ('htdeal','7000000301',3301,'Dealer','htdist',0)")
    End Sub

    ''' <summary>A GET to the listener on this machine: the status code and the answer's text.</summary>
    Private Function [Get](ByVal pathAndQuery As String) As String
        Dim request = WebRequest.Create("http://127.0.0.1:" & http_port & pathAndQuery)
        ' GetResponse throws for error status codes, so every answer these tests compare begins
        ' "200 ".
        Using response As HttpWebResponse = request.GetResponse()
            Return CInt(response.StatusCode) & " " & New StreamReader(response.GetResponseStream()).ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub CheckHttpAnswers()
        Assert.Equal("200 Http listener is running", [Get]("/CheckHttp?"))
    End Sub

    <Fact>
    Public Sub SmsRechargeRequestBecomesPendingRowShownInPendingScreen()
        ' The message is type, service, mobile, amount and the sender's PIN. myTxId is stored as
        ' the client transaction id.
        Dim answer = [Get]("/SmsRechargeRequest?Mob=7000000301&message=RC HtTel 9812345678 50 3301&myTxId=cl-901")
        Assert.StartsWith("200 Request accepted: AutoNo ", answer)
        ' The AutoNo is the last word of the answer.
        Dim autono = answer.Substring(answer.LastIndexOf(" ") + 1)
        ' Each column is read with its own Scalar and the values are joined. UserName is htdeal,
        ' the owner of the sending mobile and PIN.
        Assert.Equal("HtTel RC 50 Pending cl-901 htdeal 9812345678", String.Join(" ", From c In {"Service", "SerType", "Amount", "Status", "ClientTransID", "UserName", "RechargeMobileNo"} Select Scalar("select " & c & " from rechargetable where AutoNo=?", CInt(autono))))

        Dim f = Main()
        ' Checks only HtTel in the main window's service list, adding it first when missing, so
        ' the pending screen lists the new row.
        If Not f.clbService.Items.Contains("HtTel") Then f.clbService.Items.Add("HtTel")
        For i = 0 To f.clbService.Items.Count - 1
            f.clbService.SetItemChecked(i, f.clbService.Items(i) = "HtTel")
        Next
        f.mnuPendingRechInfo.PerformClick()
        Application.DoEvents()
        Dim row = ObjPendingRechInfo.lsvinbox.Items(0)
        ' SubItems 1 to 5 and 7 hold AutoNo, mobile, service, type, amount and status.
        Assert.Equal(New String() {autono, "9812345678", "HtTel", "RC", "50", "Pending"}, {1, 2, 3, 4, 5, 7}.Select(Function(c) row.SubItems(c).Text).ToArray())
        ObjPendingRechInfo.Close()
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub GetMobileNoGetSrchRechargeGetSrchInboxAnswerForTheUser()
        Exec("insert into Received values (?,?,?,?,?,?)", 4301, "7000000301", "HtTel RC 9812345679 20 3301", Now, "Channel1", False)
        [Get]("/SmsRechargeRequest?Mob=7000000301&message=RC HtTel 9812345679 20 3301")
        Exec("insert into UserInfo values ('Rao & Sons','7000000302',3302,'Dealer','htdist',0)")
        ' The PIN 2201 matches the distributor, and the answer lists its dealers as option
        ' elements. The "&" in a name is encoded as "&amp;".
        Assert.Equal("200 <option value= ""7000000301"">7000000301(htdeal) </option><option value= ""7000000302"">7000000302(Rao &amp; Sons) </option>", [Get]("/GetMobileNo?Mob=7000000201&Pin=2201"))
        ' Substring(4) drops the "200 " prefix so the rest parses as a JSON array.
        Dim recharges = Newtonsoft.Json.Linq.JArray.Parse([Get]("/GetSrchRecharge?Mob=7000000301&Pin=3301").Substring(4))
        ' This request had no myTxId. Its client id is stored as a single space (see
        ' IntakeBranches) and is reported here as "-".
        Assert.Equal("9812345679 HtTel 20 Pending htdeal -", String.Join(" ", From k In {"mob", "ser", "amt", "sts", "usr", "clnttxid"} Select v = recharges.Single()(k).ToString()))
        Dim inbox = Newtonsoft.Json.Linq.JArray.Parse([Get]("/GetSrchInbox?Mob=7000000301&Pin=3301").Substring(4))
        ' Only the Received row inserted above comes back, with its AutoNo 4301, the message text
        ' and the channel.
        Assert.Equal("4301 HtTel RC 9812345679 20 3301 Channel1", String.Join(" ", From k In {"autono", "msg", "chnl"} Select v = inbox.Single()(k).ToString()))
        Assert.Equal("200 Unknown user: no user with mobile 7000000301 and that PIN", [Get]("/GetSrchInbox?Mob=7000000301&Pin=1"))
    End Sub

    ''' <summary>
    ''' Settings > Check Http: Start saves the interval and probes at once; the listener is then
    ''' stopped by hand (its Stop, as nothing outside the program can reach it), the next tick
    ''' finds it down and restarts it; Stop ends the probing.
    ''' </summary>
    <Fact>
    Public Sub WatchdogBringsTheStoppedListenerBack()
        Main().mnuCheckHttp.PerformClick()
        Application.DoEvents()
        Dim w = ObjCheckHttp
        ' Zero seconds is refused, and the timer stays off.
        w.txtTimer.Text = "0"
        Click(w, "btnStart_Click")
        Assert.Equal("Please Enter valid Seconds", Answered())
        Assert.False(w.CheckHttp.Enabled)
        w.txtTimer.Text = "1"
        Click(w, "btnStart_Click")
        ' Start stores the interval in GlobalSettings under the key CheckHttp.
        Assert.Equal("1", Scalar("select Val from GlobalSettings where KeyName='CheckHttp'"))
        Assert.StartsWith("Http listener is running-->", w.txtLog.Text)

        http.Stop()
        ' Waits up to 5 seconds, pumping messages so the 1-second timer's ticks run on this
        ' thread. The loop ends as soon as the log starts "Stopped at-->".
        Dim till = Now.AddSeconds(5)
        Do Until w.txtlog1.Text.StartsWith("Stopped at-->") Or Now > till
            Application.DoEvents()
        Loop
        ' The log records the stop it found, then the restart on the next line.
        Assert.Matches("^Stopped at-->.*\r?\nStarted at-->", w.txtlog1.Text)
        Assert.Equal("200 Http listener is running", [Get]("/CheckHttp?"))

        Click(w, "btnStop_Click")
        Assert.False(w.CheckHttp.Enabled)
        w.Close()
    End Sub

    <Fact>
    Public Sub IntakeBranches()
        ' Without myTxId the client id stays blank.
        Dim answer = [Get]("/SmsRechargeRequest?Mob=7000000301&message=RC HtTel 9812345670 10 3301")
        ' The stored client id is a single space, not an empty string.
        Assert.Equal(" ", Scalar("select ClientTransID from rechargetable where AutoNo=?", CInt(answer.Substring(answer.LastIndexOf(" ") + 1))))
        ' Unknown mobile, wrong PIN, and malformed messages write no row.
        Assert.Equal("200 Unknown user: no user with mobile 7000000999 and that PIN", [Get]("/SmsRechargeRequest?Mob=7000000999&message=RC HtTel 9812345671 10 3301"))
        ' A wrong mobile and a wrong PIN give the same text, so the answer does not tell which one
        ' failed.
        Assert.Equal("200 Unknown user: no user with mobile 7000000301 and that PIN", [Get]("/SmsRechargeRequest?Mob=7000000301&message=RC HtTel 9812345671 10 9999"))
        ' The four cases are one word short, a non-numeric amount, one extra word, and an empty
        ' message.
        For Each message In {"RC HtTel 9812345671 10", "RC HtTel 9812345671 ten 3301", "RC HtTel 9812345671 10 3301 x", ""}
            Assert.Equal("200 Malformed message: expected <SerType> <Service> <Mobile> <Amount> <Pin>", [Get]("/SmsRechargeRequest?Mob=7000000301&message=" & message))
        Next
        ' Only the first request of this test wrote a row.
        Assert.Equal(1, CInt(Scalar("select count(*) from rechargetable")))
    End Sub
End Class
