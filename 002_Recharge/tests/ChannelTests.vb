Imports System.IO
Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The Channels tab: a chat or modem channel started and stopped from the main window (through
''' ThreadStartClass), a supplier's or operator's message reaching Received, frmInbox and the
''' channel's log, and the program's own chat accounts. The chat clients' stand-ins take the messages
''' dropped under RECHARGE_CHAT_DIR; each modem test runs its own fake modem (stubs/Modem/modem.py).
''' Needs the jars built into the tests' folder and Mono started with stubs/Modem/bin/ioctl_preload.so.
''' </summary>
Public Class ChannelTests
    Implements IDisposable
    ''' <summary>
    ''' The process id in the name keeps test runs that happen at the same time in separate folders.
    ''' </summary>
    Private Shared ReadOnly ChatDir As String = "/tmp/recharge-tests-chat-" & Process.GetCurrentProcess().Id
    ''' <summary>
    ''' This is four folders above the startup path. It is used to find stubs/Modem/modem.py.
    ''' </summary>
    Private Shared ReadOnly Repo As String = IO.Path.GetFullPath(Application.StartupPath & "/../../../..")

    Shared Sub New()
        ' This is set once before any test here runs. Processes started afterwards get a copy of
        ' the environment, so the chat clients read this folder.
        Environment.SetEnvironmentVariable("RECHARGE_CHAT_DIR", ChatDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes and disposes an instance for each test, so each test starts with no chat
        ' folder. Drop creates the folders again.
        If Directory.Exists(ChatDir) Then Directory.Delete(ChatDir, True)
    End Sub

    ''' <summary>Polls until cond holds, at most 10 s, letting the windows run meanwhile.</summary>
    Private Shared Function Until(ByVal cond As Func(Of Boolean)) As Boolean
        ' On timeout this returns False and does not throw. Callers wrap it in Assert.True, or
        ' check the result another way.
        Dim till = Now.AddSeconds(10)
        Do Until cond()
            If Now > till Then Return False
            Application.DoEvents()
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    ''' <summary>A message for a stand-in's folder: written as .tmp, then renamed to .txt.</summary>
    Private Shared Sub Drop(ByVal folder As String, ByVal sender As String, ByVal text As String)
        Directory.CreateDirectory(folder)
        Dim f = IO.Path.Combine(folder, Guid.NewGuid().ToString("N"))
        File.WriteAllText(f & ".tmp", sender & vbTab & text)
        ' The rename comes last, so a .txt file appears only with its full "sender<tab>text"
        ' content.
        File.Move(f & ".tmp", f & ".txt")
    End Sub

    ''' <summary>Channel i's cominfo row, listed in the main window as the window lists it when shown.</summary>
    Private Shared Sub AddChannel(ByVal i As Integer, ByVal simSms As String, ByVal app As String, ByVal port As String, ByVal pdu As Boolean, ByVal id As String)
        ' Old rows for the channel are removed, so the count of 1 that the tests expect in
        ' received holds on a rerun.
        Exec("delete from cominfo where channel=?", "Channel" & i)
        Exec("delete from received where channel=?", "Channel" & i)
        ' The last value is the password "pw". The failed-login test changes it to "wrong".
        Exec("insert into cominfo values(?,?,?,?,?,?,?)", "Channel" & i, simSms, app, port, pdu, id, "pw")
        Main().lsvChnl.Clear()
        ' The list is cleared and the Shown handler is run, so the list is rebuilt from cominfo
        ' including the new row.
        Click(Main(), "frmMain_Shown")
    End Sub

    ''' <summary>Chooses channel i in the Channels list and clicks Start or Stop.</summary>
    Private Shared Sub Press(ByVal i As Integer, ByVal btn As Button)
        ' First throws if the list has no item with that name, e.g. when AddChannel was not run
        ' for i.
        Main().lsvChnl.Items.Cast(Of ListViewItem)().First(Function(li) li.Text = "Channel" & i).Selected = True
        btn.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Received(ByVal i As Integer, ByVal from As String, ByVal text As String) As Integer
        ' This counts exact matches, so a message stored twice makes a count of 2 and fails the
        ' tests' check for 1.
        Return CInt(Scalar("select count(*) from received where channel=? and MobileNo=? and Message=?", "Channel" & i, from, text))
    End Function

    <Theory>
    <InlineData("Yahoo", 5)>
    <InlineData("Fb", 6)>
    Public Sub ChatChannelStoresSupplierReplyAndStops(ByVal kind As String, ByVal i As Integer)
        Dim f = Main()
        ' The random id and text keep runs from seeing each other's messages or rows.
        Dim id = "supplier" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim text = "Rs 100 to 9876543210 done ref " & Guid.NewGuid().ToString("N")
        AddChannel(i, kind, "airtel", "", False, id)
        Press(i, f.btnChnlStart)
        ' The channel's log is passed as the failure message, so a failed start shows what the
        ' channel wrote.
        Assert.True(ThreadStartStop(i), txtlog(i))
        ' The folder is the chat folder, the kind in lower case, then the id, e.g.
        ' ChatDir/yahoo/supplierab12cd34.
        Drop(ChatDir & "/" & LCase(kind) & "/" & id, "dealer7", text)
        Assert.True(Until(Function() Received(i, "dealer7", text) = 1), txtlog(i))
        Assert.Contains("Message: " & text, txtlog(i))
        ' A second message checks that the channel keeps reading after the first one.
        Dim text2 = "Balance of dealer7 is Rs 500 ref " & Guid.NewGuid().ToString("N")
        Drop(ChatDir & "/" & LCase(kind) & "/" & id, "dealer7", text2)
        Assert.True(Until(Function() Received(i, "dealer7", text2) = 1), txtlog(i))

        f.cmbChannel.SelectedItem = "Channel" & i
        f.mnuInbox.PerformClick()
        Application.DoEvents()
        ' The inbox shows the channel chosen in cmbChannel. Subitem 2 is the sender and subitem 3
        ' is the text.
        Assert.Contains(ObjInbox.lsvinbox.Items.Cast(Of ListViewItem)(), Function(li) li.SubItems(2).Text = "dealer7" And li.SubItems(3).Text = text)
        ObjInbox.Close()

        ' The client process and the three threads are taken before Stop, so the test can wait on
        ' them afterwards.
        Dim java As Process = If(kind = "Yahoo", ObjRunProcessOut(i), ObjRunProcessOutFb(i))
        Dim threads = If(kind = "Yahoo", {thr_YahooReadOut(i), thr_YahooWriteOut(i), thrProcessQOut(i)}, {thr_FbReadOut(i), thr_FbWriteOut(i), thrProcessQOutFb(i)})
        Press(i, f.btnChnlStop)
        Assert.True(Until(Function() java.HasExited))
        Assert.True(threads.All(Function(t) t.Join(5000)))
        ' Or evaluates all three flags, so each of them must be False.
        Assert.False(ThreadStartStop(i) Or YahooConnect(i) Or FbConnect(i))
        Assert.StartsWith("Channel" & i & " stopped", txtlog(i))
    End Sub

    ''' <summary>The channel's chat client ends without a logout line (here it is killed): the channel is no longer connected.</summary>
    <Theory>
    <InlineData("Yahoo", 5)>
    <InlineData("Fb", 6)>
    Public Sub ChatChannelEndsWhenItsClientEnds(ByVal kind As String, ByVal i As Integer)
        Dim f = Main()
        AddChannel(i, kind, "airtel", "", False, "supplier" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Press(i, f.btnChnlStart)
        Dim java As Process = If(kind = "Yahoo", ObjRunProcessOut(i), ObjRunProcessOutFb(i))
        Dim threads = If(kind = "Yahoo", {thr_YahooReadOut(i), thr_YahooWriteOut(i), thrProcessQOut(i)}, {thr_FbReadOut(i), thr_FbWriteOut(i), thrProcessQOutFb(i)})
        ' Killing the client ends it without a logout line. The wait below needs both connected
        ' flags to drop by themselves.
        java.Kill()
        Assert.True(Until(Function() Not (YahooConnect(i) Or FbConnect(i))), txtlog(i))
        Assert.True(threads.All(Function(t) t.Join(5000)))
        Press(i, f.btnChnlStop)
    End Sub

    <Fact>
    Public Sub ChatChannelFailedLoginShowsInList()
        Dim f = Main()
        AddChannel(4, "Yahoo", "airtel", "", False, "supplierX")
        ' The wrong password makes the login fail. The status column spells it "Loggin Failed".
        Exec("update cominfo set Pword='wrong' where channel='Channel4'")
        Press(4, f.btnChnlStart)
        Dim li = f.lsvChnl.Items.Cast(Of ListViewItem)().First(Function(x) x.Text = "Channel4")
        Assert.True(Until(Function() li.SubItems(4).Text = "Loggin Failed"), txtlog(4))
        Assert.Contains("Error In Loggin OutGoing Yahoo : Login Failed", txtlog(4))
        Dim java = ObjRunProcessOut(4)
        Press(4, f.btnChnlStop)
        ' Stop still ends the client and sets the status to "Stopped" after a failed login.
        Assert.True(Until(Function() java.HasExited And li.SubItems(4).Text = "Stopped"))
    End Sub

    <Theory>
    <InlineData("Yahoo")>
    <InlineData("Fb")>
    Public Sub OwnAccountShowsFailedLoginTakesMessagesAndStops(ByVal kind As String)
        Dim f = Main()
        Dim yahoo = kind = "Yahoo"
        Dim id = If(yahoo, f.txtYahooId, f.txtFbId)
        Dim pwd = If(yahoo, f.txtYahooPwd, f.txtFbPwd)
        Dim status = If(yahoo, f.lblStatusYahooIn, f.lblStatusFbIn)
        Dim start = If(yahoo, f.btnYahooInStart, f.btnFbInStart)
        Dim [stop] = If(yahoo, f.btnYahooInStop, f.btnFbInStop)
        id.Text = "desk" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The same id is used twice: a failed login, then after Stop a good one. The process and
        ' threads are read again after each Start.
        For Each pw In {"wrong", "pw"}
            pwd.Text = pw
            start.PerformClick()
            Dim java = If(yahoo, ObjRunProcessIn, ObjRunProcessInFb)
            Dim threads = If(yahoo, {thr_YahooRead, thr_YahooWrite}, {thr_FbRead, thr_FbWrite})
            If pw = "wrong" Then
                Assert.True(Until(Function() status.Text = "Loggin Failed"))
            Else
                Dim text = "balance request " & Guid.NewGuid().ToString("N")
                Drop(ChatDir & "/" & LCase(kind) & "/" & id.Text, "user9", text)
                ' Messages to the program's own account go to its request queue. The test matches
                ' on Contains because a queue entry holds the text inside a longer string.
                Assert.True(Until(Function() If(yahoo, ArrayListRequestQueueIn, ArrayListRequestQueueInFb).Cast(Of String)().Any(Function(s) s.Contains(text))))
                Dim text2 = "user9 balance " & Guid.NewGuid().ToString("N")
                Drop(ChatDir & "/" & LCase(kind) & "/" & id.Text, "user9", text2)
                Assert.True(Until(Function() If(yahoo, ArrayListRequestQueueIn, ArrayListRequestQueueInFb).Cast(Of String)().Any(Function(s) s.Contains(text2))))
                ' After a good login the status label is left empty.
                Assert.Equal("", status.Text)
            End If
            [stop].PerformClick()
            Assert.True(Until(Function() java.HasExited))
            Assert.True(threads.All(Function(t) t.Join(5000)))
            Assert.False(If(yahoo, YahooConnectIn, FbConnectIn))
        Next
    End Sub

    ''' <summary>The program's own account's chat client ends without a logout line: the account is no longer connected.</summary>
    <Theory>
    <InlineData("Yahoo")>
    <InlineData("Fb")>
    Public Sub OwnAccountEndsWhenItsClientEnds(ByVal kind As String)
        Dim f = Main()
        Dim yahoo = kind = "Yahoo"
        Dim id = If(yahoo, f.txtYahooId, f.txtFbId)
        Dim pwd = If(yahoo, f.txtYahooPwd, f.txtFbPwd)
        id.Text = "desk" & Guid.NewGuid().ToString("N").Substring(0, 8)
        pwd.Text = "pw"
        Dim start = If(yahoo, f.btnYahooInStart, f.btnFbInStart)
        start.PerformClick()
        Dim java = If(yahoo, ObjRunProcessIn, ObjRunProcessInFb)
        Dim threads = If(yahoo, {thr_YahooRead, thr_YahooWrite}, {thr_FbRead, thr_FbWrite})
        java.Kill()
        Assert.True(Until(Function() Not If(yahoo, YahooConnectIn, FbConnectIn)))
        Assert.True(threads.All(Function(t) t.Join(5000)))
    End Sub

    <Theory>
    <InlineData(False, 7, "Sim", "airtel", "RC SUCCESS Cust:9876543210 Amt:100 Talktime 85 Validity 28 Days Plan Topup CurrBal:1,234.50 Date 12-03-2024 10:30 TxID {0}", "success 9876543210 100 1234.50 {0}")>
    <InlineData(True, 8, "Sms", "vodafone", "Recharge of Rs 10 100.0 is successful for 9876543210, ref id {0} your new account balance is now Rs 250.75 thanks", "success 9876543210 100 250 {0}")>
    Public Sub ModemChannelStoresDecodesAndDeletesSms(ByVal pdu As Boolean, ByVal i As Integer, ByVal simSms As String, ByVal app As String, ByVal sms As String, ByVal reading As String)
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        sms = String.Format(sms, tag)
        reading = String.Format(reading, tag)
        ' The tag makes the device path unique. modem.py creates the file at this path, and the
        ' test waits for it before going on.
        Dim link = "/tmp/recharge-test-modem-" & tag
        Dim modem = Process.Start(New ProcessStartInfo("python3", Repo & "/stubs/Modem/modem.py " & link) With {.UseShellExecute = False})
        Try
            Assert.True(Until(Function() File.Exists(link)))
            Dim f = Main()
            ' A Sim channel's service is its SimApp; an Sms channel's is the one SmsSetting gives the sender.
            Exec("delete from SmsSetting where SmsFrom='+919812300077'")
            If simSms = "Sms" Then Exec("insert into SmsSetting (SmsApplication,SmsFrom) values (?,'+919812300077')", app)
            AddChannel(i, simSms, If(simSms = "Sim", app, ""), link, pdu, "")
            Press(i, f.btnChnlStart)
            Assert.True(ComPort(i) IsNot Nothing AndAlso ComPort(i).IsOpen, txtlog(i))
            ' Messages for the modem are dropped in the same format as the chat folders, under the
            ' link path plus ".inbox".
            Drop(link & ".inbox", "+919812300077", sms)
            Assert.True(Until(Function() Received(i, "+919812300077", sms) = 1), txtlog(i))
            ' The reading is the parsed SMS. In the Sim case CurrBal 1,234.50 is read as 1234.50,
            ' and in the Sms case Rs 250.75 is read as 250.
            Assert.True(Until(Function() txtlog(i).Contains("Reading: " & reading)), txtlog(i))
            Press(i, f.btnChnlStop)
            Assert.True(Until(Function() Not ComPort(i).IsOpen))

            ' The modem was left in the channel's mode, and its SIM holds no message any more.
            Dim reply = ""
            Using port As New SerialPort(link)
                port.Open()
                ' AT+CMGL=4 lists all messages in PDU mode, and AT+CMGL="ALL" does so in text
                ' mode. The result of Until is ignored; the comparison below decides.
                port.Write(If(pdu, "AT+CMGL=4", "AT+CMGL=""ALL""") & vbCr)
                Until(Function()
                          reply &= port.ReadExisting()
                          Return reply.EndsWith("OK" & vbCrLf) Or reply.EndsWith("ERROR" & vbCrLf)
                      End Function)
            End Using
            ' A reply of only OK means no +CMGL line was listed and no ERROR came back.
            Assert.Equal(vbCrLf & "OK" & vbCrLf, reply)
            ' After Stop there is still one row, so the SMS was not stored a second time.
            Assert.Equal(1, Received(i, "+919812300077", sms))
        Finally
            ' The modem process, its link and its inbox folder are removed even when an assertion
            ' fails.
            modem.Kill()
            File.Delete(link)
            Directory.Delete(link & ".inbox", True)
        End Try
    End Sub
End Class
