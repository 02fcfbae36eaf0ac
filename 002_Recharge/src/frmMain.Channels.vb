Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The Channels tab: cominfo's channels with Start and Stop, the chosen channel's log, and the
''' program's own Yahoo and Fb accounts. A channel's index is the number in its name ("Channel3" is 3).
''' ThreadStartClass calls ThreadStart and ThreadStop on a new frmMain, so they act on MainModule's
''' per-channel globals only.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Builds the list's five columns, then adds one row per cominfo channel. The Status cell
    ''' starts empty, and the timer, enabled last once the items exist, fills it.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        For Each s As String In New String() {"Channel", "SimSms", "SimApp", "ComPort", "Status"}
            lsvChnl.Columns.Add(s, 100)
        Next
        Dim cmd As New OleDbCommand("select channel,SimSms,SimApp,ComPort from cominfo order by channel", con)
        Dim rd As OleDbDataReader = cmd.ExecuteReader
        While rd.Read
            ' "Channel" has seven characters, so Mid from 8 gives the number, e.g. "Channel3"
            ' gives "3".
            Dim n As String = Mid(rd(0).ToString(), 8)
            ' Rows are skipped when the name carries no number or one above Limit, e.g.
            ' "Channel12" when Limit is 10. This keeps the CInt calls in the click and tick
            ' handlers from failing.
            If Not IsNumeric(n) OrElse CInt(n) > Limit Then Continue While
            Dim li As New ListViewItem(rd(0).ToString())
            For k As Integer = 1 To 3
                li.SubItems.Add(rd(k).ToString())
            Next
            li.SubItems.Add("")
            lsvChnl.Items.Add(li)
        End While
        rd.Close()
        tmrChnlLog.Enabled = True
    End Sub

    Private Sub btnChnl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChnlStart.Click, btnChnlStop.Click
        If lsvChnl.SelectedItems.Count = 0 Then Exit Sub
        ' The selected item's text always carries a number, because Shown added only such rows.
        Dim i As Integer = CInt(Mid(lsvChnl.SelectedItems(0).Text, 8))
        ' A fresh ThreadStartClass is made per click. Join keeps the window waiting until
        ' StartThread or StopThread returns, which includes ThreadStart's waits of up to 3 seconds
        ' for each old thread.
        ObjThreadStart(i) = New ThreadStartClass(i)
        If sender Is btnChnlStart Then
            ThrStart(i) = New Thread(AddressOf ObjThreadStart(i).StartThread)
            ThrStart(i).Start()
            ThrStart(i).Join()
        Else
            ThrStop(i) = New Thread(AddressOf ObjThreadStart(i).StopThread)
            ThrStop(i).Start()
            ThrStop(i).Join()
        End If
        ' ThreadStartClass left a new, hidden frmMain in MainForm; the chat readers write to MainForm.
        MainForm = Me
    End Sub

    ''' <summary>
    ''' Shows each channel's state and the chosen channel's log.
    ''' </summary>
    Private Sub tmrChnlLog_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrChnlLog.Tick
        ' Every row's Status is recomputed each tick. A cell is written only when its text
        ' differs, so unchanged cells are not reassigned.
        For Each li As ListViewItem In lsvChnl.Items
            Dim i As Integer = CInt(Mid(li.Text, 8))
            Dim st As String = IIf(ThreadStartStop(i), "Started", "Stopped")
            ' A started channel shows "Loggin Failed" when either chat sign-in reports exactly
            ' that text; otherwise it shows Started or Stopped by the flag alone.
            If ThreadStartStop(i) And (YahooSignIn(i) = "Loggin Failed" Or FbSignIn(i) = "Loggin Failed") Then st = "Loggin Failed"
            If li.SubItems(4).Text <> st Then li.SubItems(4).Text = st
        Next
        If lsvChnl.SelectedItems.Count = 0 Then Exit Sub
        ' The selected channel's log replaces the box only when it differs, so an unchanged log is
        ' not reassigned every tick.
        Dim s As String = txtlog(CInt(Mid(lsvChnl.SelectedItems(0).Text, 8)))
        If txtChnlLog.Text <> s Then txtChnlLog.Text = s
    End Sub

    ''' <summary>
    ''' Does nothing for a running channel. Otherwise it waits for the old threads, reads the
    ''' channel's cominfo row, raises the flag, and starts the threads for its kind. Any failure
    ''' clears the flag and both chat flags and is logged instead of thrown.
    ''' </summary>
    Public Sub ThreadStart(ByVal i As Integer)
        If ThreadStartStop(i) Then Exit Sub
        ' A channel stopped just before is started again only once its last threads have ended.
        For Each t As Thread In New Thread() {thr_r(i), thr_YahooReadOut(i), thr_YahooWriteOut(i), thrProcessQOut(i), thr_FbReadOut(i), thr_FbWriteOut(i), thrProcessQOutFb(i)}
            ' Each old thread gets up to 3 seconds, so seven threads can take 21 seconds in the
            ' worst case. Slots never filled are Nothing and are skipped.
            If t IsNot Nothing Then t.Join(3000)
        Next
        Try
            Dim cmd As New OleDbCommand("select SimSms,SimApp,ComPort,PduMode,EmailId,Pword from cominfo where channel=?", con)
            cmd.Parameters.AddWithValue("?", "Channel" & i)
            Dim rd As OleDbDataReader = cmd.ExecuteReader
            ' A missing row is turned into an exception so the Catch clears the flags and logs "no
            ' cominfo row".
            If Not rd.Read Then
                rd.Close()
                Throw New Exception("no cominfo row")
            End If
            sim_sms(i) = rd("SimSms").ToString()
            Dim app As String = rd("SimApp").ToString()
            Dim port As String = rd("ComPort").ToString()
            PduMode(i) = rd("PduMode").ToString()
            txtEmailId(i) = rd("EmailId").ToString()
            txtPword(i) = rd("Pword").ToString()
            rd.Close()
            ' The flag is raised before any thread starts. ReadSim loops only while it holds, and
            ' ThreadStop acts only when it is set.
            ThreadStartStop(i) = True
            ' The jar paths are put into the system's form before any chat reader is created
            ' below.
            JarPaths()
            Select Case sim_sms(i)
                Case "Yahoo"
                    ObjRunStartInfo(i) = New ProcessStartInfo
                    ObjRunProcessOut(i) = New Process
                    ArrayListRequestQueueOut(i) = New ArrayList
                    ' YahooConnect is set before the threads start, so a ThreadStop from here on
                    ' sends the client "exit".
                    YahooConnect(i) = True
                    YahooSignIn(i) = "LoggIn"
                    ObjYahooReadOut(i) = New YahooReadOut(txtEmailId(i), txtPword(i), i)
                    ObjYahooWriteOut(i) = New YahooWriteOut(i)
                    ObjProcessQueYahoo(i) = New ProcessQueueOutYahoo(i)
                    thr_YahooReadOut(i) = New Thread(AddressOf ObjYahooReadOut(i).ReadMessage)
                    thr_YahooWriteOut(i) = New Thread(AddressOf ObjYahooWriteOut(i).WriteMessage)
                    thrProcessQOut(i) = New Thread(AddressOf ObjProcessQueYahoo(i).ProcessQueueOut)
                    ' Three background threads per chat channel: the reader, the writer and the
                    ' queue processor, each with its own per-channel object.
                    StartAll(thr_YahooReadOut(i), thr_YahooWriteOut(i), thrProcessQOut(i))
                Case "Fb"
                    ObjRunStartInfoFb(i) = New ProcessStartInfo
                    ObjRunProcessOutFb(i) = New Process
                    ArrayListRequestQueueOutFb(i) = New ArrayList
                    FbConnect(i) = True
                    FbSignIn(i) = "LoggIn"
                    ObjFbReadOut(i) = New FbReadOut(txtEmailId(i), txtPword(i), i)
                    ObjFbWriteOut(i) = New FbWriteOut(i)
                    ObjProcessQueFb(i) = New ProcessQueueOutFb(i)
                    thr_FbReadOut(i) = New Thread(AddressOf ObjFbReadOut(i).ReadMessage)
                    thr_FbWriteOut(i) = New Thread(AddressOf ObjFbWriteOut(i).WriteMessage)
                    thrProcessQOutFb(i) = New Thread(AddressOf ObjProcessQueFb(i).ProcessQueueOut)
                    StartAll(thr_FbReadOut(i), thr_FbWriteOut(i), thrProcessQOutFb(i))
                ' The four modem kinds share one serial port per channel. If the port cannot be
                ' opened, Open throws, and the Catch clears the flag raised above.
                Case "Sim", "Sms", "Ussd", "UssdStk"
                    ComPort(i) = New SerialPort(port)
                    ComPort(i).Encoding = System.Text.Encoding.UTF8
                    ComPort(i).Open()
                    ' The lambda captures i and the cominfo SimApp value, so ReadSim knows which
                    ' channel and default service it serves.
                    thr_r(i) = New Thread(Sub() ReadSim(i, app))
                    StartAll(thr_r(i))
                Case Else
                    ' Any other SimSms value fails here after the flag was raised; the Catch
                    ' lowers it again.
                    Throw New Exception("SimSms " & sim_sms(i) & " is neither a chat nor a modem channel")
            End Select
            ' Log lines are inserted at position 0, so the newest is on top. txtlog(i) must
            ' already be a String.
            txtlog(i) = txtlog(i).Insert(0, "Channel" & i & " started " & Now & vbCrLf)
        Catch ex As Exception
            ' Both chat flags are cleared so a later ThreadStop does not send "exit" to a client
            ' that never started.
            ThreadStartStop(i) = False
            YahooConnect(i) = False
            FbConnect(i) = False
            txtlog(i) = txtlog(i).Insert(0, "Error in starting Channel" & i & ": " & ex.Message & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' A chat channel's writer sends its client the exit command; a modem channel's reader closes the
    ''' port when it sees the flag cleared.
    ''' </summary>
    Public Sub ThreadStop(ByVal i As Integer)
        ' The flag is cleared first. ReadSim then leaves its loop at its next check, after its
        ' current pass and its 2-second sleep.
        If Not ThreadStartStop(i) Then Exit Sub
        ThreadStartStop(i) = False
        If YahooConnect(i) Then
            WMessageOut(i) = "exit"
            SentOut(i) = True
        End If
        If FbConnect(i) Then
            WMessageOutFb(i) = "exit"
            SentOutFb(i) = True
        End If
        txtlog(i) = txtlog(i).Insert(0, "Channel" & i & " stopped " & Now & vbCrLf)
    End Sub

    ''' <summary>
    ''' IsBackground means these threads do not keep the process running once the foreground threads
    ''' end.
    ''' </summary>
    Private Shared Sub StartAll(ByVal ParamArray threads() As Thread)
        For Each t As Thread In threads
            t.IsBackground = True
            t.Start()
        Next
    End Sub

    ''' <summary>
    ''' Connect builds the jar paths with backslashes; java gets them as they are, so they take the
    ''' system's separator.
    ''' </summary>
    Private Shared Sub JarPaths()
        ' On Windows the separator is already a backslash, so there the paths stay unchanged.
        JarPath = JarPath.Replace("\", IO.Path.DirectorySeparatorChar)
        FbJarPath = FbJarPath.Replace("\", IO.Path.DirectorySeparatorChar)
    End Sub

    ''' <summary>
    ''' Until the channel is stopped, lists the messages on the SIM every two seconds (text or PDU
    ''' mode), stores each in Received for the channel, deletes it from the SIM, and logs it with the
    ''' reading of the channel's operator reply decoder.
    ''' </summary>
    Private Shared Sub ReadSim(ByVal i As Integer, ByVal app As String)
        ' PDU mode applies only when the stored text is exactly "True"; any other text, including
        ' "", means text mode.
        Dim pdu As Boolean = (PduMode(i) = "True")
        Try
            ' ATE0 stops the modem echoing commands into its replies. CMGF=0 selects PDU mode and
            ' 1 text mode. A failure here is logged and the loop still runs.
            ModemCmd(i, "ATE0")
            ModemCmd(i, "AT+CMGF=" & IIf(pdu, "0", "1"))
        Catch ex As Exception
            txtlog(i) = txtlog(i).Insert(0, "Error in setting the modem: " & ex.Message & vbCrLf)
        End Try
        Do While ThreadStartStop(i)
            Try
                ' In PDU mode, AT+CMGL=4 lists every stored message. Text mode uses ReadCmd as
                ' given.
                Dim reply As String = ModemCmd(i, IIf(pdu, "AT+CMGL=4", ReadCmd))
                ' Splitting on CRLF plus "+CMGL:" leaves whatever precedes the first entry in
                ' parts(0), so k starts at 1. For "\r\n+CMGL: 1,...\r\nHi\r\n\r\nOK\r\n", part 1
                ' is " 1,...\r\nHi\r\n\r\nOK\r\n".
                Dim parts() As String = Split(reply, vbCrLf & "+CMGL:")
                For k As Integer = 1 To parts.Length - 1
                    ' "<index>,<state>,..." then the text or the PDU; the last part ends with OK.
                    Dim head As String = Split(parts(k), vbCrLf)(0)
                    Dim body As String = parts(k).Substring(head.Length)
                    ' Only the last entry carries the final OK. Cutting at its last CRLF plus "OK"
                    ' leaves "\r\nHi\r\n", which the trim below turns into "Hi".
                    If k = parts.Length - 1 Then body = body.Substring(0, body.LastIndexOf(vbCrLf & "OK"))
                    body = body.Trim(vbCr, vbLf)
                    Dim f() As String = head.Split(","c)
                    ' f(0) is the SIM index used for deleting. In text mode f(2) is the quoted
                    ' sender; in PDU mode f(2) is not the sender, and the sender and text are
                    ' taken from the decoded PDU below.
                    Dim no As String = f(2).Trim(""""c)
                    If pdu Then
                        Dim info As SMS.Decoder.PDUDecoder.BaseInfo = SMS.Decoder.PDUDecoder.Decode(body.Trim)
                        no = info.SourceNumber
                        body = info.Text
                    End If
                    ' The values are positional, so the received table's column order must match:
                    ' number, sender, text, time, channel, then False.
                    Dim cmd As New OleDbCommand("insert into received values(?,?,?,?,?,False)", con)
                    ' FindNextNo supplies the number stored as this received row's first value.
                    cmd.Parameters.AddWithValue("?", FindNextNo("received"))
                    cmd.Parameters.AddWithValue("?", no)
                    cmd.Parameters.AddWithValue("?", Rep(body.Replace("'", "")))
                    cmd.Parameters.AddWithValue("?", Now)
                    cmd.Parameters.AddWithValue("?", "Channel" & i)
                    cmd.ExecuteNonQuery()
                    ' The SIM copy is deleted only after the insert succeeds. If the insert
                    ' throws, the Catch skips this delete and the rest of the list, and the
                    ' message is listed again on the next pass.
                    ModemCmd(i, DeleteCmd & f(0).Trim)
                    ' Inserted at the top in reverse, so the log reads Message, then Message From,
                    ' then the separator.
                    txtlog(i) = txtlog(i).Insert(0, "----------------------------------------------------------------------------------------" & vbCrLf)
                    txtlog(i) = txtlog(i).Insert(0, "Message From: " & no & " " & Now & vbCrLf)
                    txtlog(i) = txtlog(i).Insert(0, "Message: " & Rep(body) & vbCrLf)
                    ' An Sms or Ussd channel reads a reply with the service its settings give the sender, as
                    ' frmInbox's parser training files the reply's pattern.
                    Dim service As String = app
                    If sim_sms(i) <> "Sim" Then
                        ' Sms channels look up SmsSetting.SmsApplication; Ussd and UssdStk look up
                        ' UssdApplication in UssdSetting or UssdStkSetting. LIKE '%no%' matches
                        ' any SmsFrom containing the sender, and the first row wins. No row gives
                        ' "", which DecodeReply sends to the generic decoder.
                        Dim q As New OleDbCommand("select " & IIf(sim_sms(i) = "Sms", "SmsApplication from SmsSetting", "UssdApplication from " & sim_sms(i) & "Setting") & " where SmsFrom like ?", con)
                        q.Parameters.AddWithValue("?", "%" & no & "%")
                        Dim r As OleDbDataReader = q.ExecuteReader
                        service = If(r.Read, r(0).ToString(), "")
                        r.Close()
                    End If
                    txtlog(i) = txtlog(i).Insert(0, "Reading: " & DecodeReply(service, body) & vbCrLf)
                Next
            Catch ex As Exception
                txtlog(i) = txtlog(i).Insert(0, "Error in reading the SIM: " & ex.Message & vbCrLf)
            End Try
            ' Each pass, including one that failed, is followed by a 2-second pause.
            Thread.Sleep(2000)
        Loop
        ' The port is closed on this thread only after the flag clears and the last pass ends.
        ComPort(i).Close()
    End Sub

    ''' <summary>
    ''' Sends one AT command and returns the modem's answer, up to its final OK or ERROR (10 s at most).
    ''' </summary>
    Private Shared Function ModemCmd(ByVal i As Integer, ByVal cmd As String) As String
        Dim reply As String = ""
        ' Leftover input is dropped so it is not taken as part of this command's answer.
        ComPort(i).DiscardInBuffer()
        ComPort(i).Write(cmd & vbCr)
        Dim till As Date = Now.AddSeconds(10)
        ' Polls every 100 ms until the text ends with a line that is OK, ERROR, or +CMS/+CME ERROR
        ' followed by CRLF. The line-start anchor keeps "...BOOK\r\n" from matching. After 10
        ' seconds, whatever has arrived is returned without throwing.
        Do Until System.Text.RegularExpressions.Regex.IsMatch(reply, "(^|\n)(OK|ERROR|\+CM[SE] ERROR.*)\r\n$") Or Now > till
            Thread.Sleep(100)
            reply &= ComPort(i).ReadExisting()
        Loop
        Return reply
    End Function

    ''' <summary>
    ''' The reading of the operator reply decoder for the reply's service (the dictionary's service
    ''' names); any other application goes to the trained dictionary through GenericMsgDecoder.
    ''' </summary>
    Private Shared Function DecodeReply(ByVal app As String, ByVal msg As String) As String
        Dim d As MessageDecoder
        ' The application name is compared in lower case. An empty or unlisted name goes to the
        ' generic decoder with the name passed along.
        Select Case LCase(app)
            Case "aircel" : d = New AircelMsgDecoder
            Case "airtel" : d = New AirtelMsgDecoder
            Case "airteldth" : d = New AirtelDTHMsgDecoder
            Case "bsnl" : d = New BsnlGSMMsgDecoder
            Case "dishtv" : d = New DishDTHMsgDecoder
            Case "docomo" : d = New DocomoMsgDecoder
            Case "docomodth" : d = New DocomoDTHMsgDecoder
            Case "globe" : d = New GlobeMsgDecoder
            Case "idea" : d = New IdeaMsgDecoder
            Case "loop" : d = New LoopGSMMsgDecoder
            Case "mtnl" : d = New MtnlGSMMsgDecoder
            Case "mts" : d = New MTSCDMAMsgDecoder
            Case "multi" : d = New MultiMsgDecoder
            Case "reliancebigtv" : d = New ReliancelDTHMsgDecoder
            Case "reliancegsm" : d = New RelianceGSMMsgDecoder
            Case "sundirect" : d = New SunDTHMsgDecoder
            Case "tataindicom" : d = New TataIndicomGSMMsgDecoder
            Case "tatasky" : d = New TataSkyMsgDecoder
            Case "uninor" : d = New UninorGSMMsgDecoder
            Case "videocon" : d = New VideoconGSMMsgDecoder
            Case "videocond2h" : d = New VideoconDTHMsgDecoder
            Case "vodafone" : d = New VodafoneMsgDecoder
            Case Else : Return New GenericMsgDecoder().Status(msg, app)
        End Select
        ' Status returns an Object, which is returned here as the String reading.
        Return d.Status(msg)
    End Function

    ''' <summary>
    ''' Starts the program's own Yahoo or Fb account with the id and password typed beside the button.
    ''' </summary>
    Private Sub btnInStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYahooInStart.Click, btnFbInStart.Click
        ' Each button starts its account only while that account is not connected, so a second
        ' click does nothing. The client command is the jar path followed by the quoted id and
        ' password, e.g. a.jar "x" "y".
        Try
            JarPaths()
            If sender Is btnYahooInStart And Not YahooConnectIn Then
                lblStatusYahooIn.Text = ""
                ObjRunStartInfoIn = New ProcessStartInfo
                ObjRunProcessIn = New Process
                ArrayListRequestQueueIn = New ArrayList
                YahooConnectIn = True
                YahooButtons = True
                ObjYahooRead = New YahooRead(JarPath & " """ & txtYahooId.Text & """ """ & txtYahooPwd.Text & """")
                ObjYahooWrite = New YahooWrite
                thr_YahooRead = New Thread(AddressOf ObjYahooRead.ReadMessage)
                thr_YahooWrite = New Thread(AddressOf ObjYahooWrite.WriteMessage)
                StartAll(thr_YahooRead, thr_YahooWrite)
            ElseIf sender Is btnFbInStart And Not FbConnectIn Then
                lblStatusFbIn.Text = ""
                ObjRunStartInfoInFb = New ProcessStartInfo
                ObjRunProcessInFb = New Process
                ArrayListRequestQueueInFb = New ArrayList
                FbConnectIn = True
                FbButtons = True
                ObjFbRead = New FbRead(FbJarPath & " """ & txtFbId.Text & """ """ & txtFbPwd.Text & """")
                ObjFbWrite = New FbWrite
                thr_FbRead = New Thread(AddressOf ObjFbRead.ReadMessage)
                thr_FbWrite = New Thread(AddressOf ObjFbWrite.WriteMessage)
                StartAll(thr_FbRead, thr_FbWrite)
            End If
        Catch ex As Exception
            ' In a single-line If, the statement after the colon is also conditional, so only the
            ' failing account's flag and label change.
            If sender Is btnYahooInStart Then YahooConnectIn = False : lblStatusYahooIn.Text = ex.Message
            If sender Is btnFbInStart Then FbConnectIn = False : lblStatusFbIn.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Stopping puts "exit" in the account's shared outgoing message and raises its send flag. The
    ''' connection flag is left as it is here.
    ''' </summary>
    Private Sub btnInStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYahooInStop.Click, btnFbInStop.Click
        If sender Is btnYahooInStop And YahooConnectIn Then
            WMessage = "exit"
            Sent = True
        ElseIf sender Is btnFbInStop And FbConnectIn Then
            WMessageFb = "exit"
            SentFb = True
        End If
    End Sub
End Class
