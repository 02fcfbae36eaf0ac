Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' The main window. It opens the database, starts the HTTP listener and the user-information CSV
''' timer, and opens every screen for the channel and services chosen at its top.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Shared by Load, the CSV timer and the inbox search. Each query reassigns com and dr, so each
    ''' reader is closed before the next query replaces it on the same connection.
    ''' </summary>
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader

    ''' <summary>
    ''' Connect must come first because every query below runs on con. The steps then run in order:
    ''' clear the logs, load global settings, fill the channel and service pickers, arm the CSV
    ''' timer, and start the HTTP listener.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Connect()
        MainForm = Me
        ' The loop bound is inclusive, so Limit + 1 entries are reset. Each log starts as an empty
        ' string so that later Insert(0, ...) calls have a string to prepend to.
        For i As Integer = 0 To Limit
            txtlog(i) = ""
        Next
        ' ErrorLogTab must hold a string, not Nothing, before the Catch in CsvTimer_Tick inserts
        ' into it.
        YahooLog = "" : FbLog = "" : NotifyLog = "" : HttpLog = "" : GtalkLog = "" : ErrorLogTab = ""

        ObjFunction = New frmFunction
        ' This runs before the CheckGlobalSetting lookups below.
        ObjFunction.ChckGlobalSettings()

        ' Channel IDs come back sorted, and ChooseChannel later copies the chosen text into the
        ' channel globals.
        com = New OleDbCommand("select ChannelId from ChannelBalance order by ChannelId", con)
        dr = com.ExecuteReader
        While dr.Read
            cmbChannel.Items.Add(dr("ChannelId"))
        End While
        dr.Close()
        ' The sort order fixes each service's index in clbService. ChooseServices writes that
        ' index into recharge_info_service, so changing the order changes those numbers.
        com = New OleDbCommand("select Service from GlobalService order by Service", con)
        dr = com.ExecuteReader
        While dr.Read
            clbService.Items.Add(dr("Service"))
        End While
        dr.Close()

        ' A missing key leaves the timer off, and the value must be exactly "True". UserInfoTime
        ' is taken as minutes, so 5 gives 5 * 60000 = 300000 ms between exports.
        If CheckGlobalSetting.ContainsKey("UserInfoTimerActive") AndAlso CheckGlobalSetting("UserInfoTimerActive").Value = "True" Then
            CsvTimer.Interval = CInt(CheckGlobalSetting("UserInfoTime").Value) * 60000
            CsvTimer.Enabled = True
        End If

        com = New OleDbCommand("select HttpPort from PortSetting", con)
        dr = com.ExecuteReader
        ' Only the first PortSetting row is read. With no rows, http_port keeps whatever value it
        ' already had.
        If dr.Read Then http_port = dr("HttpPort").ToString()
        dr.Close()
        ObjHTTPSetting = New frmHttpListenerSetting
        ' The listener is started here with the port just read.
        ObjHTTPSetting.RestartPort(http_port)
    End Sub

    ''' <summary>
    ''' Writes every UserInfo row as CSV into the GlobalSettings CsvPath folder.
    ''' </summary>
    Private Sub CsvTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CsvTimer.Tick
        Try
            ' CsvPath is joined to the file name with no separator, so it needs its own trailing
            ' backslash. The timestamp has one-second resolution, and the StreamWriter constructor
            ' overwrites any file already at that path.
            Dim sw As New StreamWriter(CStr(CheckGlobalSetting("CsvPath").Value) & "UserInfo" & Format(Now, "ddMMyyyyHHmmss") & ".csv")
            com = New OleDbCommand("select * from UserInfo", con)
            dr = com.ExecuteReader
            ' The header takes the column names in select * order. Each data row reuses the same
            ' array in the same order, so the values line up with the header.
            Dim fields(dr.FieldCount - 1) As String
            For i As Integer = 0 To dr.FieldCount - 1
                fields(i) = dr.GetName(i)
            Next
            sw.WriteLine(String.Join(",", fields))
            While dr.Read
                For i As Integer = 0 To dr.FieldCount - 1
                    fields(i) = dr(i).ToString()
                Next
                sw.WriteLine(String.Join(",", fields))
            End While
            dr.Close()
            sw.Close()
        Catch ex As Exception
            ' Each error goes to the top of ErrorLogTab with the time, so the newest is first. The
            ' export for this tick is skipped, and the timer stays enabled for the next tick.
            ErrorLogTab = ErrorLogTab.Insert(0, Now & " CsvTimer: " & ex.Message & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Received messages that hold both the mobile number and the amount of the Srch tab.
    ''' </summary>
    Private Sub SearchInbox()
        ' ListView.Clear drops columns as well as items, so the five headers are rebuilt on every
        ' search.
        lsvSrch.Clear()
        For Each s As String In New String() {"AutoNo", "MobileNo", "Message", "Date", "Channel"}
            lsvSrch.Columns.Add(s, 150)
        Next
        ' Both LIKE tests are on Message, and both must hold. The parameters are positional:
        ' mobile first, then amount. An empty amount becomes "%%", which matches any message, so
        ' typing only 98765 finds each message containing 98765, newest AutoNo first.
        com = New OleDbCommand("select AutoNo,MobileNo,Message,CreatedDtTime,Channel from Received where Message like ? and Message like ? order by AutoNo desc", con)
        com.Parameters.AddWithValue("?", "%" & txtSrchMob.Text & "%")
        com.Parameters.AddWithValue("?", "%" & txtSrchAmnt.Text & "%")
        dr = com.ExecuteReader
        While dr.Read
            ' Ordinal 0, AutoNo, becomes the item text. Ordinals 1 to 4 fill the other four
            ' columns in the order of the select list.
            Dim li As New ListViewItem(dr(0).ToString())
            For i As Integer = 1 To 4
                li.SubItems.Add(dr(i).ToString())
            Next
            lsvSrch.Items.Add(li)
        End While
        dr.Close()
    End Sub

    Private Sub btnSrch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSrch.Click
        SearchInbox()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged, txtSrchMob.TextChanged, txtSrchAmnt.TextChanged
        ' One handler serves tab changes and edits to both boxes. It searches only while the Srch
        ' tab is shown and the mobile box is not empty, and then it reruns the query on each
        ' keystroke.
        If TabControl1.SelectedTab Is Srch AndAlso txtSrchMob.Text <> "" Then SearchInbox()
    End Sub

    ''' <summary>
    ''' Sets the channel globals that frmUpdateTran and frmInbox read; False when none is chosen.
    ''' </summary>
    Private Function ChooseChannel() As Boolean
        ' An empty Text means no channel is chosen. In that case both channel globals keep their
        ' earlier values.
        If cmbChannel.Text = "" Then
            MsgBox("Please select a channel.")
            Return False
        End If
        recharge_info_channel_no = cmbChannel.Text
        inbox_channel_no = cmbChannel.Text
        Return True
    End Function

    ''' <summary>
    ''' Sets recharge_info_service in the "Name(x),Name2(y)" form; False when none is checked.
    ''' </summary>
    Private Function ChooseServices() As Boolean
        If clbService.CheckedItems.Count = 0 Then
            MsgBox("Please select at least one service.")
            Return False
        End If
        Dim names As New List(Of String)
        For Each s As Object In clbService.CheckedItems
            ' IndexOf gives the position in the whole list, not among the checked items. With
            ' services A, B and C, and B and C checked, the result is "B(1),C(2)".
            names.Add(s & "(" & clbService.Items.IndexOf(s) & ")")
        Next
        recharge_info_service = String.Join(",", names.ToArray())
        Return True
    End Function

    Private Sub mnuUpdateTran_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdateTran.Click
        ' ChooseChannel must succeed before the form is created, because it sets the globals
        ' first. Returning early opens no window.
        If Not ChooseChannel() Then Exit Sub
        ' Each click creates a new instance and replaces the global reference. Earlier windows
        ' stay open but are no longer reachable through ObjRecharge.
        ObjRecharge = New frmUpdateTran
        ObjRecharge.Show()
    End Sub

    Private Sub mnuPendingRechInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPendingRechInfo.Click
        ' The services screens need recharge_info_service set before they are created. Returning
        ' early opens no window.
        If Not ChooseServices() Then Exit Sub
        ObjPendingRechInfo = New frmPendingRechInfo
        ObjPendingRechInfo.Show()
    End Sub

    Private Sub mnuTimeoutRecharge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTimeoutRecharge.Click
        If Not ChooseServices() Then Exit Sub
        ' Unlike the other screens, this one is held only in a local variable, so no global refers
        ' to it after this handler returns.
        Dim ObjTimeoutRecharge As New frmTimeoutRecharge
        ObjTimeoutRecharge.Show()
    End Sub

    Private Sub mnuReProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReProcess.Click
        ObjReProcess = New frmReProcess
        ObjReProcess.Show()
    End Sub

    Private Sub mnuInbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInbox.Click
        If Not ChooseChannel() Then Exit Sub
        ObjInbox = New frmInbox
        ObjInbox.Show()
    End Sub

    ''' <summary>
    ''' From here to the end of the class, each handler opens its window without any channel or
    ''' service choice, replacing its global with a new instance.
    ''' </summary>
    Private Sub mnuInboxRecharge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInboxRecharge.Click
        ObjInboxRecharge = New frmInboxRecharge
        ObjInboxRecharge.Show()
    End Sub

    Private Sub mnuNotification_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNotification.Click
        ObjNotification = New frmNotification
        ObjNotification.Show()
    End Sub

    Private Sub mnuPersonalizeNotification_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPersonalizeNotification.Click
        ObjPersonalNotification = New frmPersonalizeNotification
        ObjPersonalNotification.Show()
    End Sub

    Private Sub mnuNotifyCrossCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNotifyCrossCheck.Click
        ObjNotifCrossCheck = New frmNotifyCrossCheck
        ObjNotifCrossCheck.Show()
    End Sub

    Private Sub mnuSmsTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSmsTemplate.Click
        ObjSmsTemp = New frmSmsTemplate
        ObjSmsTemp.Show()
    End Sub

    Private Sub mnuStatement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStatement.Click
        ObjStatement = New frmStatement
        ObjStatement.Show()
    End Sub

    Private Sub mnuDailyStatement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDailyStatement.Click
        ObjDailyStatement = New frmDailyStatement
        ObjDailyStatement.Show()
    End Sub

    Private Sub mnuDailyUsageByUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDailyUsageByUser.Click
        ObjDailyUsageByUser = New frmDailyUsageByUser
        ObjDailyUsageByUser.Show()
    End Sub

    Private Sub mnuDailyUsageDateWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDailyUsageDateWise.Click
        ObjDailyUsageDateWise = New frmDailyUsageDateWise
        ObjDailyUsageDateWise.Show()
    End Sub

    Private Sub mnuSimTally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSimTally.Click
        ObjSimTally = New frmSimTally
        ObjSimTally.Show()
    End Sub

    Private Sub mnuBalanceTallyView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBalanceTallyView.Click
        ObjViewAdminBal = New frmBalanceTallyiVew
        ObjViewAdminBal.Show()
    End Sub

    Private Sub mnuCrossCreditCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCrossCreditCheck.Click
        ObjCreditCrossCheck = New frmCrossCreditCheck
        ObjCreditCrossCheck.Show()
    End Sub

    Private Sub mnuCrossDebitCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCrossDebitCheck.Click
        ObjDebitCrossCheck = New frmCrossDebitCheck
        ObjDebitCrossCheck.Show()
    End Sub

    Private Sub mnuCircleSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCircleSeries.Click
        ObjCircleSeries = New frmCircleSeries
        ObjCircleSeries.Show()
    End Sub

    Private Sub mnuCouponEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCouponEntry.Click
        ObjCouponEntry = New frmCouponEntry
        ObjCouponEntry.Show()
    End Sub

    Private Sub mnuCouponEntryDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCouponEntryDetails.Click
        ObjCouponView = New frmCouponEntryDetails
        ObjCouponView.Show()
    End Sub

    Private Sub mnuBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackup.Click
        ObjBackupDb = New frmBackup
        ObjBackupDb.Show()
    End Sub

    Private Sub mnuDeleteData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteData.Click
        ObjDeleteData = New frmDeleteData
        ObjDeleteData.Show()
    End Sub

    Private Sub mnuCheckHttp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckHttp.Click
        ObjCheckHttp = New FrmCheckHttp
        ObjCheckHttp.Show()
    End Sub
End Class
