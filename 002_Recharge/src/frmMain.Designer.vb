<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuRecharge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateTran = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPendingRechInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTimeoutRecharge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInboxMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInbox = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInboxRecharge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNotificationMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNotification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPersonalizeNotification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNotifyCrossCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSmsTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDailyStatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDailyUsageByUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDailyUsageDateWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSimTally = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBalanceTallyView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCrossCreditCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCrossDebitCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCircleSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCouponEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCouponEntryDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckHttp = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbChannel = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clbService = New System.Windows.Forms.CheckedListBox()
        Me.lblStatusYahooIn = New System.Windows.Forms.Label()
        Me.lblStatusFbIn = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Chnl = New System.Windows.Forms.TabPage()
        Me.lsvChnl = New System.Windows.Forms.ListView()
        Me.btnChnlStart = New System.Windows.Forms.Button()
        Me.btnChnlStop = New System.Windows.Forms.Button()
        Me.txtChnlLog = New System.Windows.Forms.TextBox()
        Me.lblYahooIn = New System.Windows.Forms.Label()
        Me.txtYahooId = New System.Windows.Forms.TextBox()
        Me.txtYahooPwd = New System.Windows.Forms.TextBox()
        Me.btnYahooInStart = New System.Windows.Forms.Button()
        Me.btnYahooInStop = New System.Windows.Forms.Button()
        Me.lblFbIn = New System.Windows.Forms.Label()
        Me.txtFbId = New System.Windows.Forms.TextBox()
        Me.txtFbPwd = New System.Windows.Forms.TextBox()
        Me.btnFbInStart = New System.Windows.Forms.Button()
        Me.btnFbInStop = New System.Windows.Forms.Button()
        Me.Srch = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSrchMob = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSrchAmnt = New System.Windows.Forms.TextBox()
        Me.btnSrch = New System.Windows.Forms.Button()
        Me.lsvSrch = New System.Windows.Forms.ListView()
        Me.CsvTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmrChnlLog = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Chnl.SuspendLayout()
        Me.Srch.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecharge, Me.mnuInboxMenu, Me.mnuNotificationMenu, Me.mnuReports, Me.mnuSettings})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuRecharge
        '
        Me.mnuRecharge.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpdateTran, Me.mnuPendingRechInfo, Me.mnuTimeoutRecharge, Me.mnuReProcess})
        Me.mnuRecharge.Name = "mnuRecharge"
        Me.mnuRecharge.Text = "Recharge"
        Me.mnuUpdateTran.Name = "mnuUpdateTran"
        Me.mnuUpdateTran.Text = "Recharge Information"
        Me.mnuPendingRechInfo.Name = "mnuPendingRechInfo"
        Me.mnuPendingRechInfo.Text = "Pending Recharge"
        Me.mnuTimeoutRecharge.Name = "mnuTimeoutRecharge"
        Me.mnuTimeoutRecharge.Text = "Timeout Recharge"
        Me.mnuReProcess.Name = "mnuReProcess"
        Me.mnuReProcess.Text = "ReProcess"
        '
        'mnuInboxMenu
        '
        Me.mnuInboxMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInbox, Me.mnuInboxRecharge})
        Me.mnuInboxMenu.Name = "mnuInboxMenu"
        Me.mnuInboxMenu.Text = "Inbox"
        Me.mnuInbox.Name = "mnuInbox"
        Me.mnuInbox.Text = "Channel Inbox"
        Me.mnuInboxRecharge.Name = "mnuInboxRecharge"
        Me.mnuInboxRecharge.Text = "All Inbox"
        '
        'mnuNotificationMenu
        '
        Me.mnuNotificationMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNotification, Me.mnuPersonalizeNotification, Me.mnuNotifyCrossCheck, Me.mnuSmsTemplate})
        Me.mnuNotificationMenu.Name = "mnuNotificationMenu"
        Me.mnuNotificationMenu.Text = "Notification"
        Me.mnuNotification.Name = "mnuNotification"
        Me.mnuNotification.Text = "Notification"
        Me.mnuPersonalizeNotification.Name = "mnuPersonalizeNotification"
        Me.mnuPersonalizeNotification.Text = "Personalize Notification"
        Me.mnuNotifyCrossCheck.Name = "mnuNotifyCrossCheck"
        Me.mnuNotifyCrossCheck.Text = "Notify Cross Check"
        Me.mnuSmsTemplate.Name = "mnuSmsTemplate"
        Me.mnuSmsTemplate.Text = "Sms Template"
        '
        'mnuReports
        '
        Me.mnuReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStatement, Me.mnuDailyStatement, Me.mnuDailyUsageByUser, Me.mnuDailyUsageDateWise, Me.mnuSimTally, Me.mnuBalanceTallyView, Me.mnuCrossCreditCheck, Me.mnuCrossDebitCheck})
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Text = "Reports"
        Me.mnuStatement.Name = "mnuStatement"
        Me.mnuStatement.Text = "Statement"
        Me.mnuDailyStatement.Name = "mnuDailyStatement"
        Me.mnuDailyStatement.Text = "Daily Statement"
        Me.mnuDailyUsageByUser.Name = "mnuDailyUsageByUser"
        Me.mnuDailyUsageByUser.Text = "Daily Usage By User"
        Me.mnuDailyUsageDateWise.Name = "mnuDailyUsageDateWise"
        Me.mnuDailyUsageDateWise.Text = "Daily Usage Date Wise"
        Me.mnuSimTally.Name = "mnuSimTally"
        Me.mnuSimTally.Text = "Tally Sim Balance"
        Me.mnuBalanceTallyView.Name = "mnuBalanceTallyView"
        Me.mnuBalanceTallyView.Text = "Balance Tally View"
        Me.mnuCrossCreditCheck.Name = "mnuCrossCreditCheck"
        Me.mnuCrossCreditCheck.Text = "Cross Success Check"
        Me.mnuCrossDebitCheck.Name = "mnuCrossDebitCheck"
        Me.mnuCrossDebitCheck.Text = "Cross Failed Check"
        '
        'mnuSettings
        '
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCircleSeries, Me.mnuCouponEntry, Me.mnuCouponEntryDetails, Me.mnuBackup, Me.mnuDeleteData, Me.mnuCheckHttp})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Text = "Settings"
        Me.mnuCircleSeries.Name = "mnuCircleSeries"
        Me.mnuCircleSeries.Text = "Circle Series"
        Me.mnuCouponEntry.Name = "mnuCouponEntry"
        Me.mnuCouponEntry.Text = "Coupon Entry"
        Me.mnuCouponEntryDetails.Name = "mnuCouponEntryDetails"
        Me.mnuCouponEntryDetails.Text = "Coupon Entry Details"
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuBackup.Text = "Backup"
        Me.mnuDeleteData.Name = "mnuDeleteData"
        Me.mnuDeleteData.Text = "Delete Data"
        Me.mnuCheckHttp.Name = "mnuCheckHttp"
        Me.mnuCheckHttp.Text = "Check Http"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Channel"
        '
        'cmbChannel
        '
        Me.cmbChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChannel.Location = New System.Drawing.Point(70, 31)
        Me.cmbChannel.Name = "cmbChannel"
        Me.cmbChannel.Size = New System.Drawing.Size(150, 21)
        Me.cmbChannel.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(240, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Services"
        '
        'clbService
        '
        Me.clbService.CheckOnClick = True
        Me.clbService.Location = New System.Drawing.Point(300, 31)
        Me.clbService.Name = "clbService"
        Me.clbService.Size = New System.Drawing.Size(200, 64)
        Me.clbService.TabIndex = 2
        '
        'lblStatusYahooIn
        '
        Me.lblStatusYahooIn.AutoSize = True
        Me.lblStatusYahooIn.Location = New System.Drawing.Point(520, 34)
        Me.lblStatusYahooIn.Name = "lblStatusYahooIn"
        Me.lblStatusYahooIn.Text = ""
        '
        'lblStatusFbIn
        '
        Me.lblStatusFbIn.AutoSize = True
        Me.lblStatusFbIn.Location = New System.Drawing.Point(520, 60)
        Me.lblStatusFbIn.Name = "lblStatusFbIn"
        Me.lblStatusFbIn.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.Chnl)
        Me.TabControl1.Controls.Add(Me.Srch)
        Me.TabControl1.Location = New System.Drawing.Point(12, 105)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(876, 440)
        Me.TabControl1.TabIndex = 3
        '
        'Chnl
        '
        Me.Chnl.Controls.Add(Me.lsvChnl)
        Me.Chnl.Controls.Add(Me.btnChnlStart)
        Me.Chnl.Controls.Add(Me.btnChnlStop)
        Me.Chnl.Controls.Add(Me.txtChnlLog)
        Me.Chnl.Controls.Add(Me.lblYahooIn)
        Me.Chnl.Controls.Add(Me.txtYahooId)
        Me.Chnl.Controls.Add(Me.txtYahooPwd)
        Me.Chnl.Controls.Add(Me.btnYahooInStart)
        Me.Chnl.Controls.Add(Me.btnYahooInStop)
        Me.Chnl.Controls.Add(Me.lblFbIn)
        Me.Chnl.Controls.Add(Me.txtFbId)
        Me.Chnl.Controls.Add(Me.txtFbPwd)
        Me.Chnl.Controls.Add(Me.btnFbInStart)
        Me.Chnl.Controls.Add(Me.btnFbInStop)
        Me.Chnl.Name = "Chnl"
        Me.Chnl.Text = "Channels"
        Me.Chnl.UseVisualStyleBackColor = True
        '
        'lsvChnl
        '
        Me.lsvChnl.FullRowSelect = True
        Me.lsvChnl.GridLines = True
        Me.lsvChnl.HideSelection = False
        Me.lsvChnl.Location = New System.Drawing.Point(6, 6)
        Me.lsvChnl.MultiSelect = False
        Me.lsvChnl.Name = "lsvChnl"
        Me.lsvChnl.Size = New System.Drawing.Size(520, 180)
        Me.lsvChnl.TabIndex = 0
        Me.lsvChnl.UseCompatibleStateImageBehavior = False
        Me.lsvChnl.View = System.Windows.Forms.View.Details
        '
        'btnChnlStart
        '
        Me.btnChnlStart.Location = New System.Drawing.Point(535, 6)
        Me.btnChnlStart.Name = "btnChnlStart"
        Me.btnChnlStart.Size = New System.Drawing.Size(75, 23)
        Me.btnChnlStart.TabIndex = 1
        Me.btnChnlStart.Text = "Start"
        Me.btnChnlStart.UseVisualStyleBackColor = True
        '
        'btnChnlStop
        '
        Me.btnChnlStop.Location = New System.Drawing.Point(535, 35)
        Me.btnChnlStop.Name = "btnChnlStop"
        Me.btnChnlStop.Size = New System.Drawing.Size(75, 23)
        Me.btnChnlStop.TabIndex = 2
        Me.btnChnlStop.Text = "Stop"
        Me.btnChnlStop.UseVisualStyleBackColor = True
        '
        'txtChnlLog
        '
        Me.txtChnlLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChnlLog.Location = New System.Drawing.Point(6, 192)
        Me.txtChnlLog.Multiline = True
        Me.txtChnlLog.Name = "txtChnlLog"
        Me.txtChnlLog.ReadOnly = True
        Me.txtChnlLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtChnlLog.Size = New System.Drawing.Size(856, 216)
        Me.txtChnlLog.TabIndex = 13
        '
        'lblYahooIn
        '
        Me.lblYahooIn.AutoSize = True
        Me.lblYahooIn.Location = New System.Drawing.Point(535, 75)
        Me.lblYahooIn.Name = "lblYahooIn"
        Me.lblYahooIn.Text = "Yahoo"
        '
        'txtYahooId
        '
        Me.txtYahooId.Location = New System.Drawing.Point(580, 72)
        Me.txtYahooId.Name = "txtYahooId"
        Me.txtYahooId.Size = New System.Drawing.Size(95, 20)
        Me.txtYahooId.TabIndex = 3
        '
        'txtYahooPwd
        '
        Me.txtYahooPwd.Location = New System.Drawing.Point(680, 72)
        Me.txtYahooPwd.Name = "txtYahooPwd"
        Me.txtYahooPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtYahooPwd.Size = New System.Drawing.Size(80, 20)
        Me.txtYahooPwd.TabIndex = 4
        '
        'btnYahooInStart
        '
        Me.btnYahooInStart.Location = New System.Drawing.Point(765, 71)
        Me.btnYahooInStart.Name = "btnYahooInStart"
        Me.btnYahooInStart.Size = New System.Drawing.Size(48, 23)
        Me.btnYahooInStart.TabIndex = 5
        Me.btnYahooInStart.Text = "Start"
        Me.btnYahooInStart.UseVisualStyleBackColor = True
        '
        'btnYahooInStop
        '
        Me.btnYahooInStop.Location = New System.Drawing.Point(815, 71)
        Me.btnYahooInStop.Name = "btnYahooInStop"
        Me.btnYahooInStop.Size = New System.Drawing.Size(48, 23)
        Me.btnYahooInStop.TabIndex = 6
        Me.btnYahooInStop.Text = "Stop"
        Me.btnYahooInStop.UseVisualStyleBackColor = True
        '
        'lblFbIn
        '
        Me.lblFbIn.AutoSize = True
        Me.lblFbIn.Location = New System.Drawing.Point(535, 104)
        Me.lblFbIn.Name = "lblFbIn"
        Me.lblFbIn.Text = "Fb"
        '
        'txtFbId
        '
        Me.txtFbId.Location = New System.Drawing.Point(580, 101)
        Me.txtFbId.Name = "txtFbId"
        Me.txtFbId.Size = New System.Drawing.Size(95, 20)
        Me.txtFbId.TabIndex = 8
        '
        'txtFbPwd
        '
        Me.txtFbPwd.Location = New System.Drawing.Point(680, 101)
        Me.txtFbPwd.Name = "txtFbPwd"
        Me.txtFbPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFbPwd.Size = New System.Drawing.Size(80, 20)
        Me.txtFbPwd.TabIndex = 9
        '
        'btnFbInStart
        '
        Me.btnFbInStart.Location = New System.Drawing.Point(765, 100)
        Me.btnFbInStart.Name = "btnFbInStart"
        Me.btnFbInStart.Size = New System.Drawing.Size(48, 23)
        Me.btnFbInStart.TabIndex = 10
        Me.btnFbInStart.Text = "Start"
        Me.btnFbInStart.UseVisualStyleBackColor = True
        '
        'btnFbInStop
        '
        Me.btnFbInStop.Location = New System.Drawing.Point(815, 100)
        Me.btnFbInStop.Name = "btnFbInStop"
        Me.btnFbInStop.Size = New System.Drawing.Size(48, 23)
        Me.btnFbInStop.TabIndex = 11
        Me.btnFbInStop.Text = "Stop"
        Me.btnFbInStop.UseVisualStyleBackColor = True
        '
        'Srch
        '
        Me.Srch.Controls.Add(Me.Label3)
        Me.Srch.Controls.Add(Me.txtSrchMob)
        Me.Srch.Controls.Add(Me.Label4)
        Me.Srch.Controls.Add(Me.txtSrchAmnt)
        Me.Srch.Controls.Add(Me.btnSrch)
        Me.Srch.Controls.Add(Me.lsvSrch)
        Me.Srch.Name = "Srch"
        Me.Srch.Text = "Search Inbox"
        Me.Srch.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Mobile No"
        '
        'txtSrchMob
        '
        Me.txtSrchMob.Location = New System.Drawing.Point(70, 9)
        Me.txtSrchMob.Name = "txtSrchMob"
        Me.txtSrchMob.Size = New System.Drawing.Size(130, 20)
        Me.txtSrchMob.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(215, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Amount"
        '
        'txtSrchAmnt
        '
        Me.txtSrchAmnt.Location = New System.Drawing.Point(265, 9)
        Me.txtSrchAmnt.Name = "txtSrchAmnt"
        Me.txtSrchAmnt.Size = New System.Drawing.Size(80, 20)
        Me.txtSrchAmnt.TabIndex = 1
        '
        'btnSrch
        '
        Me.btnSrch.Location = New System.Drawing.Point(360, 7)
        Me.btnSrch.Name = "btnSrch"
        Me.btnSrch.Size = New System.Drawing.Size(75, 23)
        Me.btnSrch.TabIndex = 2
        Me.btnSrch.Text = "Search"
        Me.btnSrch.UseVisualStyleBackColor = True
        '
        'lsvSrch
        '
        Me.lsvSrch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSrch.FullRowSelect = True
        Me.lsvSrch.GridLines = True
        Me.lsvSrch.Location = New System.Drawing.Point(6, 38)
        Me.lsvSrch.Name = "lsvSrch"
        Me.lsvSrch.Size = New System.Drawing.Size(856, 370)
        Me.lsvSrch.TabIndex = 3
        Me.lsvSrch.UseCompatibleStateImageBehavior = False
        Me.lsvSrch.View = System.Windows.Forms.View.Details
        '
        'CsvTimer
        '
        '
        'tmrChnlLog
        '
        Me.tmrChnlLog.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 557)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblStatusFbIn)
        Me.Controls.Add(Me.lblStatusYahooIn)
        Me.Controls.Add(Me.clbService)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbChannel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Recharge"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.Chnl.ResumeLayout(False)
        Me.Chnl.PerformLayout()
        Me.Srch.ResumeLayout(False)
        Me.Srch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuRecharge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateTran As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPendingRechInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTimeoutRecharge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReProcess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInboxMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInbox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInboxRecharge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNotificationMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNotification As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPersonalizeNotification As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNotifyCrossCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSmsTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyStatement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyUsageByUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyUsageDateWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSimTally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBalanceTallyView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCrossCreditCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCrossDebitCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCircleSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCouponEntry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCouponEntryDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckHttp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clbService As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblStatusYahooIn As System.Windows.Forms.Label
    Friend WithEvents lblStatusFbIn As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Chnl As System.Windows.Forms.TabPage
    Friend WithEvents Srch As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSrchMob As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSrchAmnt As System.Windows.Forms.TextBox
    Friend WithEvents btnSrch As System.Windows.Forms.Button
    Friend WithEvents lsvSrch As System.Windows.Forms.ListView
    Friend WithEvents CsvTimer As System.Windows.Forms.Timer
    Friend WithEvents lsvChnl As System.Windows.Forms.ListView
    Friend WithEvents btnChnlStart As System.Windows.Forms.Button
    Friend WithEvents btnChnlStop As System.Windows.Forms.Button
    Friend WithEvents txtChnlLog As System.Windows.Forms.TextBox
    Friend WithEvents lblYahooIn As System.Windows.Forms.Label
    Friend WithEvents txtYahooId As System.Windows.Forms.TextBox
    Friend WithEvents txtYahooPwd As System.Windows.Forms.TextBox
    Friend WithEvents btnYahooInStart As System.Windows.Forms.Button
    Friend WithEvents btnYahooInStop As System.Windows.Forms.Button
    Friend WithEvents lblFbIn As System.Windows.Forms.Label
    Friend WithEvents txtFbId As System.Windows.Forms.TextBox
    Friend WithEvents txtFbPwd As System.Windows.Forms.TextBox
    Friend WithEvents btnFbInStart As System.Windows.Forms.Button
    Friend WithEvents btnFbInStop As System.Windows.Forms.Button
    Friend WithEvents tmrChnlLog As System.Windows.Forms.Timer
End Class
