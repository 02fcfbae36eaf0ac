' Holds the recharge program's shared state and a few helpers that its forms and worker threads
' call. The state is public module fields: connections, settings dictionaries, form references,
' and per-slot arrays that all share the bound Limit. Connect must run first: it builds the
' application paths, opens the shared Access connection and fills the modem command strings.
' FindNextNo then hands out row numbers through that connection, using a per-table cache guarded
' by a lock. Rep, CsvField, JetDate and JetTime format values for SQL text and exports, and
' ExcelIds is meant to be called before ExcelStartedSince so that Excel processes started by an
' export can be picked out.
Imports System.Data.OleDb
Imports System, System.IO, System.Threading
Imports System.Text, System.Net, System.Web, System.Xml.XPath
Imports System.Web.HttpUtility
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Math
Imports System.Net.Mail
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports agsXMPP
Imports agsXMPP.protocol
Imports agsXMPP.protocol.client
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Bson
Imports Newtonsoft.Json.Converters
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Schema
Imports System.Threading.Thread
Imports System.Text.RegularExpressions.Match
Imports System.Net.HttpWebRequest
Imports System.Net.WebRequest
Module MainModule
    Public objXmpp As New XmppClientConnection()
    Public objXmppGtalk As New XmppClientConnection()
    ''' <summary>
    ''' FindNextNo reads and writes this table-name-to-last-number cache inside SyncLock
    ''' AutoNolocker, so concurrent callers never get the same number for one table.
    ''' </summary>
    Public AutoNoDictionary As New Dictionary(Of String, Integer)()
    Public AutoNolocker As New Object()
    ''' <summary>
    ''' Connect opens this connection, and FindNextNo runs its query on it, so FindNextNo fails if
    ''' Connect has not run.
    ''' </summary>
    Public con As New OleDbConnection
    ''' <summary>
    ''' Connect gives this connection the same connection string as con but does not open it.
    ''' </summary>
    Public recordsCon As New Data.OleDb.OleDbConnection
    Public ObjMainform As frmMain
    Public locker As New Object
    Public CrDrlocker As New Object()
    Public MsgParserDictionary As New Dictionary(Of String, Object)
    Public UserDetailDictionary As New Dictionary(Of String, Object)
    Public http As RedCorona.Net.HttpServer
    Public AutoReplyGtalk As agsXMPP.protocol.client.Message
    Public da As OleDbDataAdapter
    Public ConStr As String
    ''' <summary>
    ''' Limit is an Object, and each array bound converts it to Integer. Module fields initialize in
    ''' declaration order, so it already holds 8 when the arrays below are sized. Each per-slot
    ''' array therefore has nine elements, indexed 0 through 8.
    ''' </summary>
    Public Limit As Object = 8
    Public thread_wait As Integer
    Public AType As Integer
    Public GetAutoCorrectBalTimer As Integer
    Public AutoCorrectBalTimer As Integer
    Public ObjThreadStart(Limit) As ThreadStartClass
    Public ThrStart(Limit) As Threading.Thread
    Public ThrStop(Limit) As Threading.Thread
    Public RechargeThr(Limit) As RechargeClass
    Public getTime As DateTime
    Public FTime As DateTime
    Public MinTime As DateTime
    Public ThreadStartStop(Limit) As Boolean
    Public CheckInternetConnectionOut(Limit) As Boolean

    Public TakeNotifyLog As Boolean
    Public TakeHttpLog As Boolean
    Public TakeGtalkLog As Boolean
    Public TakeErrorLog As Boolean
    Public TakeYahooLog As Boolean
    Public TakeFbLog As Boolean

    Public CrCrossCheck As Boolean
    Public DrCrossCheck As Boolean
    Public Http_Flag As Boolean
    Public AppPath As String
    Public RegistrationSuccessfull As Boolean
    Public http_port As String
    Public GtalkLogin As Boolean
    Public inbox_channel_no As String
    Public recharge_info_channel_no As String
    Public recharge_info_service As String
    Public StatementUserName As String
    Public JarPath As String
    Public InternetUrlFromSetting As String
    Public ObjPortSetting As frmPortSetting
    Public Dia As Dialog
    Public Dia1 As Dialog1
    Public Dia2 As Dialog2
    Public AboutUs As frmAboutUs1
    Public CheckIP As Boolean
    ''' <summary>
    ''' Connect fills these AT command strings; until it runs they are Nothing.
    ''' </summary>
    Public ReadCmd, DeleteCmd, SendCmd As String
    Public ReadCmdEC156, SendCmdEC156 As String
    ''' <summary>
    ''' These fields have no As clause, so they are typed Object.
    ''' </summary>
    Public Timeout
    Public ObjRunProcessIn
    Public ObjRunStartInfoIn
    Public ObjYahooRead As YahooRead
    Public ObjYahooWrite As YahooWrite
    Public thr_YahooRead, thr_YahooWrite As Thread
    Public thrProcessQIn As System.Threading.Thread
    Public ArrayListRequestQueueIn As ArrayList
    Public YWriteIn As Boolean
    Public Sent As Boolean
    Public YahooIn As Boolean
    Public YahooButtons As Boolean
    Public YahooConnectIn As Boolean
    Public WId As String
    Public WMessage As String
    'Fb
    Public ObjFbRead As FbRead
    Public ObjFbWrite As FbWrite
    Public thrProcessQInFb As System.Threading.Thread
    Public ArrayListRequestQueueInFb As ArrayList
    Public thr_FbRead, thr_FbWrite As Thread
    Public FbIn As Boolean
    Public FbButtons As Boolean
    Public SentFb As Boolean
    Public FbConnectIn As Boolean
    Public FbJarPath As String
    Public FbLog As String
    Public WIdFb As String
    Public WMessageFb As String
    Public ObjRunProcessInFb
    Public ObjRunStartInfoInFb
    Public messagesLock As New Object
    'Custom User Dialog Form Globals
    Public ObjHTTPSetting As frmHttpListenerSetting
    'Ipaddress form
    Public ObjIpaddress As frmIPAdress
    'Live-Chat Gtalk
    Public Objtest As temptest
    Public GtalkMsgDictionary As New Dictionary(Of String, Integer)
    'Url Comm
    Public UrlLic As Object = "http://license.example:9595"

    'These are for all different error logs several textbox
    Public GtalkLog, YahooLog, NotifyLog As String
    Public HttpLog, ErrorLogTab As String

    Public AllSettingName(Limit) As String
    Public AutoCorrectCheck(Limit) As String
    Public AutoCorrectWithBalCheck(Limit) As String
    Public GFlag(Limit) As Boolean
    Public SendSmsText(Limit) As String
    Public SendUssdText(Limit) As String
    Public SendSmsMobileNo(Limit) As String
    Public SendUssdService(Limit) As String
    ''' <summary>
    ''' Lowercase limit is the same field as Limit, because Visual Basic names are case-insensitive.
    ''' </summary>
    Public AllowedCircleSeries(limit) As String
    Public NotAllowedCircleSeries(limit) As String
    Public ComPort(Limit) As SerialPort
    Public recharge_info(Limit) As String
    Public current_process(Limit) As String
    Public ActivateService(Limit) As String
    Public balance_flag(Limit) As Boolean
    Public balancecheck_flag(Limit) As Boolean
    Public SmsBalBool(Limit) As Boolean
    Public UssdBalBool(Limit) As Boolean
    Public balancecheck_operator(Limit) As String
    Public PortNoGlobal As String
    Public smsBalanceCheck_flag(Limit) As Boolean
    Public smsbalancecheck_flagOperator(Limit) As String
    Public GtalkConnect(Limit) As Boolean
    Public Take_Log(Limit) As Boolean
    Public YahooConnect(Limit) As Boolean
    Public CouponUssdNSms(Limit) As Boolean
    Public thread_flag(Limit) As Boolean
    Public GetGenKeyword As String
    Public GetGenChnnl As String
    Public GetGenFrom As String
    Public Path As String
    Public thr_r(Limit) As Threading.Thread
    Public txtRechLog(Limit) As String
    Public txtlog(Limit) As String
    Public recharge_pin(Limit) As String
    Public recharge_param(Limit) As String
    Public sim_sms(Limit) As String
    Public sim_tool_command(Limit) As String
    Public recharge_status(Limit) As String
    Public autoFailCheck(Limit) As String
    Public autoCriticalCheck(Limit) As String
    Public TextMode(Limit) As String
    Public PduMode(Limit) As String
    Public MinAmnt(Limit) As String
    Public MaxAmnt(Limit) As String
    Public AllowedAmnt(Limit) As String
    Public NotAllowedAmnt(Limit) As String
    Public AllowedUsers(Limit) As String
    Public txtEmailId(Limit) As String
    Public txtPword(Limit) As String
    Public GtalkSignIn(Limit) As String
    Public YahooSignIn(Limit) As String
    Public FbSignIn(Limit) As String
    Public AutoFailedError(Limit) As String
    Public channel_balance(limit) As Double
    Public sim_balance(limit) As Double
    Public network_strength(Limit) As Integer

    Public ObjYahooReadOut(Limit) As YahooReadOut
    Public ObjYahooWriteOut(Limit) As YahooWriteOut
    Public ObjProcessQueYahoo(Limit) As ProcessQueueOutYahoo
    Public thr_YahooReadOut(Limit) As Threading.Thread
    Public thr_YahooWriteOut(Limit) As Threading.Thread
    Public thrProcessQOut(Limit) As Threading.Thread
    Public ArrayListRequestQueueOut(Limit) As ArrayList
    Public YWriteOut(Limit) As Boolean
    Public SentOut(Limit) As Boolean
    Public YahooOut(Limit) As Boolean
    Public YahooButtonsOut(Limit) As Boolean
    Public WIdOut(Limit) As String
    Public WMessageOut(Limit) As String
    Public YahooOutQueueThreadManage(Limit) As String
    Public GetYahooIdsOut(Limit) As String
    Public ObjRunProcessOut(Limit) As Object
    Public ObjRunStartInfo(Limit) As Object
    Public FbOut(Limit) As Boolean
    Public FbButtonsOut(Limit) As Boolean
    Public SentOutFb(Limit) As Boolean
    Public FbConnect(Limit) As Boolean
    Public GetFbIdsOut(Limit) As String
    Public WIdOutFb(Limit) As String
    Public FbOutQueueThreadManage(Limit) As String
    Public WMessageOutFb(Limit) As String
    Public ObjFbReadOut(Limit) As FbReadOut
    Public ObjFbWriteOut(Limit) As FbWriteOut
    Public ObjProcessQueFb(Limit) As ProcessQueueOutFb
    Public thrProcessQOutFb(Limit) As Threading.Thread
    Public ArrayListRequestQueueOutFb(Limit) As ArrayList
    Public thr_FbReadOut(Limit) As Threading.Thread
    Public thr_FbWriteOut(Limit) As Threading.Thread
    Public ObjRunProcessOutFb(Limit) As Object
    Public ObjRunStartInfoFb(Limit) As Object

    Public CheckGlobalSetting As New Dictionary(Of String, Object)
    Public CheckQuantumDictionary As New Dictionary(Of String, Object)
    Public CheckGlobalService As New Dictionary(Of String, Object)
    Public CheckPersonalNotification As New Dictionary(Of String, Object)

    '\\declaration to send notification to registered user mobile
    Public NotifyUserDetailDictionary As New Dictionary(Of String, Object)
    Public SmsTemplateDictionary As New Dictionary(Of String, Object)
    Public ModifyUserDictionary As New Dictionary(Of String, Object)
    Public SimSettingDictionary As New Dictionary(Of String, Object)
    Public SmsSettingDictionary As New Dictionary(Of String, Object)
    Public UssdSettingDictionary As New Dictionary(Of String, Object)
    Public ApiSettingDictionary As New Dictionary(Of String, Object)

    Public GtalkSettingDictionary As New Dictionary(Of String, Object)
    Public YahooSettingDictionary As New Dictionary(Of String, Object)
    Public FbSettingDictionary As New Dictionary(Of String, Object)
    Public ChannelBalDictionary As New Dictionary(Of String, Object)
    '//For Auto
    Public SynSimSettingDictionary As New Dictionary(Of String, Object)
    Public SynSmsSettingDictionary As New Dictionary(Of String, Object)
    Public SynUssdSettingDictionary As New Dictionary(Of String, Object)
    Public SynApiSettingDictionary As New Dictionary(Of String, Object)
    Public SynGtalkSettingDictionary As New Dictionary(Of String, Object)
    Public PreSmsSettingDictionary As New Dictionary(Of String, Object)
    Public CouponSettingDictionary As New Dictionary(Of String, Object)
    Public CircleDictionary As New Dictionary(Of String, Object)
    Public UssdStkSettingDictionary As New Dictionary(Of String, Object)
    Public MainForm As frmMain
    Public ObjInbox As frmInbox
    Public ObjInboxRecharge As frmInboxRecharge
    Public ObjSimSet As frmSimSetting
    Public ObjSMSSet As frmSMSSetting
    Public ObjRecharge As frmUpdateTran
    Public ObjNotify As frmNotify
    Public ObjPendingRechInfo As frmPendingRechInfo
    Public ObjOperator As frmService
    Public ObjDeleteSMS As frmDeleteFromSIM
    Public ObjNotification As frmNotification
    Public ObjCredit As frmCreditDetail
    Public ObjDebit As frmDebitDetail
    Public ObjStatement As Recharge.frmStatement
    Public ObjDailyStatement As frmDailyStatement
    Public ObjUserSearch As frmUserSearch
    Public ObjFunction As frmFunction
    Public ObjSmsTemp As frmSmsTemplate
    Public ObjUser As frmUser
    Public ObjPurchaseSettings As frmPurchaseSettings
    Public ObjPurchaseReport As frmPurchaseReport
    Public ObjDeleteData As frmDeleteData
    Public ObjReProcess As frmReProcess
    Public ObjPersonalNotification As frmPersonalizeNotification
    Public ObjResponseMsg As frmResponseMsgSetting
    Public ObjDailyUsage As frmDailyUsage
    Public ObjDailyUsageDateWise As frmDailyUsageDateWise
    Public ObjDailyUsageByUser As frmDailyUsageByUser
    Public ObjSimTally As frmSimTally
    Public ObjNotifCrossCheck As frmNotifyCrossCheck
    Public ObjCreditCrossCheck As frmCrossCreditCheck
    Public ObjDebitCrossCheck As frmCrossDebitCheck
    Public ObjDailyStmntCls As frmDailyStmntClosing
    Public ObjCommonSettings As frmCommonSettings
    Public isRegisteredUser As Boolean
    Public ObjPreUssd As PreUssdSetting
    Public ObjCallFunc As frmFunction  '//Dummy Form To Call Different Functions
    Public ObjCheckHttp As FrmCheckHttp
    Public ObjRechargApiSeting As frmRechargeApi
    Public ObjBackupDb As frmBackup
    Public ObjManually As frmManually
    Public ObjSmsBalance As frmSmsBalance
    Public ObjMsgParser As frmMessageParser
    Public ObjAddAdminBal As frmAddAdminBal
    Public ObjViewAdminBal As Recharge.frmBalanceTallyiVew
    Public ObjUssdSetting As frmUssdSetting
    'Autodefault quantum
    Public ObjQuantum As Recharge.frmQuantum
    'Seend Sms
    Public ObjSendSms As frmSendSms
    Public ObjSendUssdSms As frmSendUssdSms
    'Gtalk setting
    Public ObjGtalkSetting As frmGtalkSetting
    Public ObjAdvSetting As frmAdvCommonSetting
    'bulk recharge
    Public ObjStkTest As Recharge.frmStkTest

    'Pre Paid
    Public ObjPreSms As Recharge.frmPreSms
    'Coupon
    Public ObjCouponEntry As Recharge.frmCouponEntry
    Public ObjCouponSetting As Recharge.frmCouponSetting
    Public ObjCouponView As Recharge.frmCouponEntryDetails
    'Gen Api
    Public ObjGenApiResp As Recharge.frmGeneralApiResponseSeeting
    Public ObjCircleSeries As Recharge.frmCircleSeries
    Public ObjUssdStk As frmUssdStkSetting '//Added For Ussd Stk
    Public ObjStkUssd As frmStkUssd
    Public ObjYahooSetting As Recharge.frmYahooSetting
    Public ObjFbSetting As Recharge.frmFbSetting

    Public CheckInternetConnection As Boolean
    ''' <summary>
    ''' Because Delay is a module field with no As clause, its type is Object holding a boxed
    ''' Integer -1, not an inferred Integer.
    ''' </summary>
    Public Delay = -1

    ''' <summary>
    ''' Sets up the paths and the database connection that the rest of the program relies on. It can
    ''' be called again: an already open con is closed before the connection string is replaced,
    ''' since the string cannot change while the connection is open.
    ''' </summary>
    Public Sub Connect()
        If con.State = ConnectionState.Open Then con.Close()
        ' CompareMethod.Text makes the replace case-insensitive, so a folder ending in \bin\Debug
        ' also maps back to the project folder. The -1 count replaces every occurrence.
        AppPath = Replace(Application.StartupPath, "\bin\debug", "", 1, -1, CompareMethod.Text)
        Path = AppPath & "\data\RechargeData.accdb"
        ' The jar path is wrapped in quotes inside the -jar argument, so a folder name containing
        ' spaces stays one argument.
        JarPath = "-jar """ & AppPath & "\yahoojarfile\YahooMessage.jar"""
        FbJarPath = "-jar """ & AppPath & "\facebook\FacebookMessage.jar"""
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Path
        con.ConnectionString = ConStr
        con.Open()
        recordsCon.ConnectionString = con.ConnectionString
        ' These are standard GSM modem commands: list all stored messages, send a message, and
        ' delete a message. The send and delete commands are completed by appending a number or
        ' index.
        ReadCmd = "AT+CMGL=""ALL"""
        SendCmd = "AT+CMGS="
        DeleteCmd = "AT+CMGD="
        SendCmdEC156 = "AT^HCMGS="
        ReadCmdEC156 = "AT^HCMGR="
        ' Each Connect call resets registration to not successful.
        RegistrationSuccessfull = False
    End Sub

    ''' <summary>
    ''' Prepares text for embedding inside a single-quoted SQL literal. CRLF pairs are replaced
    ''' before lone CRs, so each pair becomes one space instead of two. For example, it's followed
    ''' by CRLF and ok becomes it''s ok.
    ''' </summary>
    Public Function Rep(ByVal s As String) As String
        s = s.Replace(vbCrLf, " ")
        s = s.Replace(vbCr, " ")
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' A field for a CSV or text export: one holding a comma, a quote or a line break is put in
    ''' quotes, its quotes doubled, so it stays one column.
    ''' </summary>
    Public Function CsvField(ByVal s As String) As String
        ' IndexOfAny returns -1 when none of the four characters occurs, so a plain field such as
        ' abc is returned unchanged.
        If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return s
        ' For example, a"b,c becomes "a""b,c" with surrounding quotes.
        Return """" & s.Replace("""", """""") & """"
    End Function

    ''' <summary>A date as a #date# literal reads it: month first, whatever the machine's format.</summary>
    Public Function JetDate(ByVal d As Date) As String
        ' The invariant culture keeps / as a literal separator. Under a culture whose date
        ' separator is a dot or dash, the format would otherwise produce that character instead.
        Return d.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date and time as a #date# literal reads it: month first, whatever the machine's format.</summary>
    Public Function JetTime(ByVal d As Date) As String
        ' HH is the 24-hour clock, so three in the afternoon is written as 15.
        Return d.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The ids of the Excel processes running now, taken before an export starts its own.</summary>
    Public Function ExcelIds() As Integer()
        ' Process names are given without the .exe extension, so this matches running Excel
        ' instances.
        Return Array.ConvertAll(Process.GetProcessesByName("EXCEL"), Function(p) p.Id)
    End Function

    ''' <summary>The Excel processes started since the ids were taken: the export's own, which it ends.</summary>
    Public Function ExcelStartedSince(ByVal before As Integer()) As Process()
        ' Array.IndexOf returns -1 for an id missing from the snapshot, so every EXCEL process
        ' started since the snapshot is returned, whatever started it.
        Return Array.FindAll(Process.GetProcessesByName("EXCEL"), Function(p) Array.IndexOf(before, p.Id) < 0)
    End Function

    ''' <summary>
    ''' FileInfo.Exists is False when the path names a directory or cannot be read, as well as when
    ''' nothing is there.
    ''' </summary>
    Public Function fileexist(ByVal f As String) As Boolean
        Dim fileInfo As New FileInfo(f)
        If fileInfo.Exists Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the next autono value for a table. Only the first call for each table queries the
    ''' database; later calls increment the cached value. For example, if the highest stored autono
    ''' is 41, calls return 42, then 43, and so on. An empty table starts at 1. Rows added by other
    ''' means after the first call are not seen, and numbers taken without a matching insert are not
    ''' reused.
    ''' </summary>
    Public Function FindNextNo(ByVal tblname As String) As Integer
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim nextNo As Integer
        SyncLock AutoNolocker
            If Not AutoNoDictionary.ContainsKey(tblname) Then
                ' The table name is joined directly into the SQL text, so it must be a real table
                ' name.
                cmd = New OleDbCommand("select top 1 autono from " & tblname & " order by autono desc", con)
                reader = cmd.ExecuteReader()
                If Not reader.Read() Then
                    nextNo = 0
                Else
                    nextNo = CInt(reader("autono"))
                End If
                reader.Close()
                nextNo = nextNo + 1
                AutoNoDictionary.Add(tblname, nextNo)
            Else
                ' Removing the key and adding it again amounts to overwriting the cached value
                ' with the number just issued.
                nextNo = AutoNoDictionary(tblname) + 1
                AutoNoDictionary.Remove(tblname)
                AutoNoDictionary.Add(tblname, nextNo)
            End If
            ' Returning from inside SyncLock still releases the lock.
            Return nextNo
        End SyncLock
    End Function

    ''' <summary>
    ''' Decodes a run of decimal character codes with no separators. Codes from 32 to 99 take two
    ''' digits. A two-digit start below 32 means the code has three digits. For example, 72105
    ''' splits into 72 and 105, giving Hi. The input must divide exactly into such groups, or
    ''' Substring throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ConvertStr(ByVal d As String) As String
        Dim i As Integer
        Dim result As String = ""
        For i = 0 To d.Length - 1 Step 2
            If CDbl(d.Substring(i, 2)) < 32 Then
                result &= Chr(CInt(d.Substring(i, 3)))
                ' This extra step, together with Step 2, moves the index past all three digits
                ' just consumed.
                i = i + 1
            Else
                result &= Chr(CInt(d.Substring(i, 2)))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Turns pairs of hex digits into characters, so 4869 gives Hi. The loop stops at Length - 2,
    ''' so a trailing odd digit is dropped. Chr maps byte values above 127 through the current ANSI
    ''' code page.
    ''' </summary>
    Public Function HexToString(ByVal hex As String) As String
        Dim sb As New StringBuilder(hex.Length \ 2)
        For i As Integer = 0 To hex.Length - 2 Step 2
            ' Convert.ToByte with base 16 accepts upper- or lowercase digits and throws
            ' FormatException on any other character.
            sb.Append(Chr(Convert.ToByte(hex.Substring(i, 2), 16)))
        Next
        Return sb.ToString()
    End Function
End Module
