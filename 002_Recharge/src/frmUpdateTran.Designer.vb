Partial Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateTran))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.deletetool = New System.Windows.Forms.ToolStripButton
        Me.serachtool = New System.Windows.Forms.ToolStripButton
        Me.markreadtool = New System.Windows.Forms.ToolStripButton
        Me.exporttool = New System.Windows.Forms.ToolStripButton
        Me.canceltool = New System.Windows.Forms.ToolStripButton
        Me.counttool = New System.Windows.Forms.ToolStripButton
        Me.SrchInbox = New System.Windows.Forms.ToolStripButton
        Me.alltool = New System.Windows.Forms.ToolStripButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.cmdclose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtMob = New System.Windows.Forms.TextBox
        Me.cmbUser = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbStatus = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbsertype = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbservice = New System.Windows.Forms.ComboBox
        Me.cmdreset = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtdtto = New System.Windows.Forms.TextBox
        Me.txtdtfrom = New System.Windows.Forms.TextBox
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdcancel = New System.Windows.Forms.Button
        Me.cmdsearch = New System.Windows.Forms.Button
        Me.chkall = New System.Windows.Forms.CheckBox
        Me.lsvinbox = New System.Windows.Forms.ListView
        Me.btnPending = New System.Windows.Forms.Button
        Me.btnSuc = New System.Windows.Forms.Button
        Me.btnTimeOut = New System.Windows.Forms.Button
        Me.btnDiscard = New System.Windows.Forms.Button
        Me.btnFail = New System.Windows.Forms.Button
        Me.lblRecords = New System.Windows.Forms.Label
        Me.btnSyn = New System.Windows.Forms.Button
        Me.TimerRechargeInfo = New System.Windows.Forms.Timer(Me.components)
        Me.btnAuto5 = New System.Windows.Forms.Button
        Me.btnAuto4 = New System.Windows.Forms.Button
        Me.btnAuto6 = New System.Windows.Forms.Button
        Me.txtmessage = New System.Windows.Forms.RichTextBox
        Me.btnInpToSuccess = New System.Windows.Forms.Button
        Me.btnInProcess = New System.Windows.Forms.Button
        Me.btnReProcess = New System.Windows.Forms.Button
        Me.btnInpToTimeout = New System.Windows.Forms.Button
        Me.btnResendFail = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnFtoSwithOutNotify = New System.Windows.Forms.Button
        Me.btnStoFwithOutNotify = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnFtoSwithNotify = New System.Windows.Forms.Button
        Me.btnStoFwithNotify = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrow-down.gif")
        Me.ImageList1.Images.SetKeyName(1, "arrow-up.gif")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deletetool, Me.serachtool, Me.markreadtool, Me.exporttool, Me.canceltool, Me.counttool, Me.SrchInbox, Me.alltool})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(935, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'deletetool
        '
        Me.deletetool.Image = My.Resources.Resources.Document_Delete
        Me.deletetool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.deletetool.Name = "deletetool"
        Me.deletetool.Size = New System.Drawing.Size(60, 22)
        Me.deletetool.Text = "Delete"
        '
        'serachtool
        '
        Me.serachtool.Image = CType(resources.GetObject("serachtool.Image"), System.Drawing.Image)
        Me.serachtool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.serachtool.Name = "serachtool"
        Me.serachtool.Size = New System.Drawing.Size(62, 22)
        Me.serachtool.Text = "Search"
        '
        'markreadtool
        '
        Me.markreadtool.Image = My.Resources.Resources.MarkRead
        Me.markreadtool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.markreadtool.Name = "markreadtool"
        Me.markreadtool.Size = New System.Drawing.Size(97, 22)
        Me.markreadtool.Text = "Mark as Read"
        Me.markreadtool.Visible = False
        '
        'exporttool
        '
        Me.exporttool.Image = My.Resources.Resources.Export
        Me.exporttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.exporttool.Name = "exporttool"
        Me.exporttool.Size = New System.Drawing.Size(60, 22)
        Me.exporttool.Text = "Export"
        '
        'canceltool
        '
        Me.canceltool.Image = My.Resources.Resources.Document_Cancel
        Me.canceltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.canceltool.Name = "canceltool"
        Me.canceltool.Size = New System.Drawing.Size(63, 22)
        Me.canceltool.Text = "Cancel"
        '
        'counttool
        '
        Me.counttool.Image = CType(resources.GetObject("counttool.Image"), System.Drawing.Image)
        Me.counttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.counttool.Name = "counttool"
        Me.counttool.Size = New System.Drawing.Size(60, 22)
        Me.counttool.Text = "Count"
        Me.counttool.Visible = False
        '
        'SrchInbox
        '
        Me.SrchInbox.Image = CType(resources.GetObject("SrchInbox.Image"), System.Drawing.Image)
        Me.SrchInbox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SrchInbox.Name = "SrchInbox"
        Me.SrchInbox.Size = New System.Drawing.Size(101, 22)
        Me.SrchInbox.Text = "SearchInInbox"
        '
        'alltool
        '
        Me.alltool.Image = CType(resources.GetObject("alltool.Image"), System.Drawing.Image)
        Me.alltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alltool.Name = "alltool"
        Me.alltool.Size = New System.Drawing.Size(41, 22)
        Me.alltool.Text = "All"
        '
        'cmdclose
        '
        Me.cmdclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdclose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdclose.Location = New System.Drawing.Point(447, 652)
        Me.cmdclose.Name = "cmdclose"
        Me.cmdclose.Size = New System.Drawing.Size(75, 23)
        Me.cmdclose.TabIndex = 27
        Me.cmdclose.Text = "Close"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtMob)
        Me.Panel1.Controls.Add(Me.cmbUser)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmbStatus)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbsertype)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbservice)
        Me.Panel1.Controls.Add(Me.cmdreset)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtdtto)
        Me.Panel1.Controls.Add(Me.txtdtfrom)
        Me.Panel1.Controls.Add(Me.dtpto)
        Me.Panel1.Controls.Add(Me.dtpfrom)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmdcancel)
        Me.Panel1.Controls.Add(Me.cmdsearch)
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(226, 130)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(441, 216)
        Me.Panel1.TabIndex = 26
        Me.Panel1.Visible = False
        '
        'txtMob
        '
        Me.txtMob.Location = New System.Drawing.Point(162, 155)
        Me.txtMob.Name = "txtMob"
        Me.txtMob.Size = New System.Drawing.Size(157, 21)
        Me.txtMob.TabIndex = 235
        '
        'cmbUser
        '
        Me.cmbUser.FormattingEnabled = True
        Me.cmbUser.Location = New System.Drawing.Point(161, 127)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Size = New System.Drawing.Size(159, 21)
        Me.cmbUser.TabIndex = 234
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(84, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 233
        Me.Label9.Text = "Mobile No :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(115, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 232
        Me.Label8.Text = "User :"
        '
        'cmbStatus
        '
        Me.cmbStatus.FormattingEnabled = True
        Me.cmbStatus.Location = New System.Drawing.Point(161, 100)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(159, 21)
        Me.cmbStatus.TabIndex = 231
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(103, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 230
        Me.Label3.Text = "Status :"
        '
        'cmbsertype
        '
        Me.cmbsertype.FormattingEnabled = True
        Me.cmbsertype.Items.AddRange(New Object() {"Rr", "Stv", "Post Paid", "Bill Pay"})
        Me.cmbsertype.Location = New System.Drawing.Point(161, 73)
        Me.cmbsertype.Name = "cmbsertype"
        Me.cmbsertype.Size = New System.Drawing.Size(159, 21)
        Me.cmbsertype.TabIndex = 228
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(100, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 229
        Me.Label2.Text = "Service :"
        '
        'cmbservice
        '
        Me.cmbservice.FormattingEnabled = True
        Me.cmbservice.Items.AddRange(New Object() {"Group Voice Call", "Group Voice Call with Audio File Path"})
        Me.cmbservice.Location = New System.Drawing.Point(161, 45)
        Me.cmbservice.Name = "cmbservice"
        Me.cmbservice.Size = New System.Drawing.Size(159, 21)
        Me.cmbservice.TabIndex = 226
        '
        'cmdreset
        '
        Me.cmdreset.Location = New System.Drawing.Point(184, 183)
        Me.cmdreset.Name = "cmdreset"
        Me.cmdreset.Size = New System.Drawing.Size(75, 23)
        Me.cmdreset.TabIndex = 225
        Me.cmdreset.Text = "Reset"
        Me.cmdreset.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(66, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 224
        Me.Label5.Text = "Service Type :"
        '
        'txtdtto
        '
        Me.txtdtto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtto.Location = New System.Drawing.Point(276, 15)
        Me.txtdtto.Name = "txtdtto"
        Me.txtdtto.Size = New System.Drawing.Size(100, 21)
        Me.txtdtto.TabIndex = 222
        '
        'txtdtfrom
        '
        Me.txtdtfrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtfrom.Location = New System.Drawing.Point(126, 14)
        Me.txtdtfrom.Name = "txtdtfrom"
        Me.txtdtfrom.Size = New System.Drawing.Size(97, 21)
        Me.txtdtfrom.TabIndex = 221
        '
        'dtpto
        '
        Me.dtpto.CalendarFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpto.CustomFormat = ""
        Me.dtpto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpto.Location = New System.Drawing.Point(375, 15)
        Me.dtpto.MinDate = New Date(2007, 1, 1, 0, 0, 0, 0)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(22, 22)
        Me.dtpto.TabIndex = 217
        Me.dtpto.Value = New Date(2011, 6, 18, 0, 0, 0, 0)
        '
        'dtpfrom
        '
        Me.dtpfrom.CalendarFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpfrom.CustomFormat = ""
        Me.dtpfrom.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfrom.Location = New System.Drawing.Point(221, 14)
        Me.dtpfrom.MinDate = New Date(2007, 1, 1, 0, 0, 0, 0)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(22, 22)
        Me.dtpfrom.TabIndex = 216
        Me.dtpfrom.Value = New Date(2011, 6, 18, 0, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(252, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 220
        Me.Label6.Text = "To"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(88, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 219
        Me.Label7.Text = "From"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(46, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 218
        Me.Label4.Text = "Date:"
        '
        'cmdcancel
        '
        Me.cmdcancel.Location = New System.Drawing.Point(347, 183)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdcancel.TabIndex = 3
        Me.cmdcancel.Text = "Cancel"
        Me.cmdcancel.UseVisualStyleBackColor = True
        '
        'cmdsearch
        '
        Me.cmdsearch.Location = New System.Drawing.Point(17, 180)
        Me.cmdsearch.Name = "cmdsearch"
        Me.cmdsearch.Size = New System.Drawing.Size(75, 23)
        Me.cmdsearch.TabIndex = 2
        Me.cmdsearch.Text = "Search"
        Me.cmdsearch.UseVisualStyleBackColor = True
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.BackColor = System.Drawing.Color.Transparent
        Me.chkall.Location = New System.Drawing.Point(22, 41)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(15, 14)
        Me.chkall.TabIndex = 25
        Me.chkall.UseVisualStyleBackColor = False
        '
        'lsvinbox
        '
        Me.lsvinbox.CheckBoxes = True
        Me.lsvinbox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvinbox.Location = New System.Drawing.Point(12, 38)
        Me.lsvinbox.Name = "lsvinbox"
        Me.lsvinbox.Size = New System.Drawing.Size(911, 377)
        Me.lsvinbox.SmallImageList = Me.ImageList1
        Me.lsvinbox.TabIndex = 24
        Me.lsvinbox.UseCompatibleStateImageBehavior = False
        '
        'btnPending
        '
        Me.btnPending.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPending.Location = New System.Drawing.Point(29, 507)
        Me.btnPending.Name = "btnPending"
        Me.btnPending.Size = New System.Drawing.Size(106, 23)
        Me.btnPending.TabIndex = 28
        Me.btnPending.Text = "Pending"
        Me.btnPending.UseVisualStyleBackColor = True
        '
        'btnSuc
        '
        Me.btnSuc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSuc.Location = New System.Drawing.Point(141, 507)
        Me.btnSuc.Name = "btnSuc"
        Me.btnSuc.Size = New System.Drawing.Size(95, 23)
        Me.btnSuc.TabIndex = 29
        Me.btnSuc.Text = "Success"
        Me.btnSuc.UseVisualStyleBackColor = True
        '
        'btnTimeOut
        '
        Me.btnTimeOut.Enabled = False
        Me.btnTimeOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTimeOut.Location = New System.Drawing.Point(821, 638)
        Me.btnTimeOut.Name = "btnTimeOut"
        Me.btnTimeOut.Size = New System.Drawing.Size(102, 23)
        Me.btnTimeOut.TabIndex = 30
        Me.btnTimeOut.Text = "Time Out"
        Me.btnTimeOut.UseVisualStyleBackColor = True
        Me.btnTimeOut.Visible = False
        '
        'btnDiscard
        '
        Me.btnDiscard.Enabled = False
        Me.btnDiscard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiscard.Location = New System.Drawing.Point(825, 638)
        Me.btnDiscard.Name = "btnDiscard"
        Me.btnDiscard.Size = New System.Drawing.Size(100, 23)
        Me.btnDiscard.TabIndex = 31
        Me.btnDiscard.Text = "Discarded"
        Me.btnDiscard.UseVisualStyleBackColor = True
        Me.btnDiscard.Visible = False
        '
        'btnFail
        '
        Me.btnFail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFail.Location = New System.Drawing.Point(245, 507)
        Me.btnFail.Name = "btnFail"
        Me.btnFail.Size = New System.Drawing.Size(105, 23)
        Me.btnFail.TabIndex = 32
        Me.btnFail.Text = "Failed"
        Me.btnFail.UseVisualStyleBackColor = True
        '
        'lblRecords
        '
        Me.lblRecords.AutoSize = True
        Me.lblRecords.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecords.Location = New System.Drawing.Point(813, 423)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(0, 13)
        Me.lblRecords.TabIndex = 238
        Me.lblRecords.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSyn
        '
        Me.btnSyn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSyn.Location = New System.Drawing.Point(29, 554)
        Me.btnSyn.Name = "btnSyn"
        Me.btnSyn.Size = New System.Drawing.Size(121, 23)
        Me.btnSyn.TabIndex = 239
        Me.btnSyn.Text = "Auto Correction 1"
        Me.btnSyn.UseVisualStyleBackColor = True
        '
        'TimerRechargeInfo
        '
        Me.TimerRechargeInfo.Interval = 1000
        '
        'btnAuto5
        '
        Me.btnAuto5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAuto5.Location = New System.Drawing.Point(29, 598)
        Me.btnAuto5.Name = "btnAuto5"
        Me.btnAuto5.Size = New System.Drawing.Size(121, 23)
        Me.btnAuto5.TabIndex = 240
        Me.btnAuto5.Text = "Auto Correction 3"
        Me.btnAuto5.UseVisualStyleBackColor = True
        '
        'btnAuto4
        '
        Me.btnAuto4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAuto4.Location = New System.Drawing.Point(176, 554)
        Me.btnAuto4.Name = "btnAuto4"
        Me.btnAuto4.Size = New System.Drawing.Size(121, 23)
        Me.btnAuto4.TabIndex = 241
        Me.btnAuto4.Text = "Auto Correction 2"
        Me.btnAuto4.UseVisualStyleBackColor = True
        '
        'btnAuto6
        '
        Me.btnAuto6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAuto6.Location = New System.Drawing.Point(176, 598)
        Me.btnAuto6.Name = "btnAuto6"
        Me.btnAuto6.Size = New System.Drawing.Size(121, 23)
        Me.btnAuto6.TabIndex = 242
        Me.btnAuto6.Text = "Auto Correction 4"
        Me.btnAuto6.UseVisualStyleBackColor = True
        '
        'txtmessage
        '
        Me.txtmessage.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmessage.Location = New System.Drawing.Point(29, 438)
        Me.txtmessage.Name = "txtmessage"
        Me.txtmessage.Size = New System.Drawing.Size(800, 63)
        Me.txtmessage.TabIndex = 246
        Me.txtmessage.Text = ""
        '
        'btnInpToSuccess
        '
        Me.btnInpToSuccess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInpToSuccess.Location = New System.Drawing.Point(792, 655)
        Me.btnInpToSuccess.Name = "btnInpToSuccess"
        Me.btnInpToSuccess.Size = New System.Drawing.Size(143, 23)
        Me.btnInpToSuccess.TabIndex = 249
        Me.btnInpToSuccess.Text = "InProcess To Success"
        Me.btnInpToSuccess.UseVisualStyleBackColor = True
        Me.btnInpToSuccess.Visible = False
        '
        'btnInProcess
        '
        Me.btnInProcess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInProcess.Location = New System.Drawing.Point(356, 507)
        Me.btnInProcess.Name = "btnInProcess"
        Me.btnInProcess.Size = New System.Drawing.Size(143, 23)
        Me.btnInProcess.TabIndex = 248
        Me.btnInProcess.Text = "InProcess To Failed"
        Me.btnInProcess.UseVisualStyleBackColor = True
        '
        'btnReProcess
        '
        Me.btnReProcess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReProcess.Location = New System.Drawing.Point(654, 507)
        Me.btnReProcess.Name = "btnReProcess"
        Me.btnReProcess.Size = New System.Drawing.Size(102, 23)
        Me.btnReProcess.TabIndex = 250
        Me.btnReProcess.Text = "ReSend"
        Me.btnReProcess.UseVisualStyleBackColor = True
        '
        'btnInpToTimeout
        '
        Me.btnInpToTimeout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInpToTimeout.Location = New System.Drawing.Point(505, 507)
        Me.btnInpToTimeout.Name = "btnInpToTimeout"
        Me.btnInpToTimeout.Size = New System.Drawing.Size(143, 23)
        Me.btnInpToTimeout.TabIndex = 251
        Me.btnInpToTimeout.Text = "InProcess To Timeout"
        Me.btnInpToTimeout.UseVisualStyleBackColor = True
        '
        'btnResendFail
        '
        Me.btnResendFail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResendFail.Location = New System.Drawing.Point(762, 507)
        Me.btnResendFail.Name = "btnResendFail"
        Me.btnResendFail.Size = New System.Drawing.Size(118, 23)
        Me.btnResendFail.TabIndex = 252
        Me.btnResendFail.Text = "ReSend Fail"
        Me.btnResendFail.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnFtoSwithOutNotify)
        Me.GroupBox2.Controls.Add(Me.btnStoFwithOutNotify)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(633, 545)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(247, 87)
        Me.GroupBox2.TabIndex = 256
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "WithOut Notification"
        '
        'btnFtoSwithOutNotify
        '
        Me.btnFtoSwithOutNotify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFtoSwithOutNotify.Location = New System.Drawing.Point(139, 40)
        Me.btnFtoSwithOutNotify.Name = "btnFtoSwithOutNotify"
        Me.btnFtoSwithOutNotify.Size = New System.Drawing.Size(95, 23)
        Me.btnFtoSwithOutNotify.TabIndex = 33
        Me.btnFtoSwithOutNotify.Text = "F To S"
        Me.btnFtoSwithOutNotify.UseVisualStyleBackColor = True
        '
        'btnStoFwithOutNotify
        '
        Me.btnStoFwithOutNotify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStoFwithOutNotify.Location = New System.Drawing.Point(8, 40)
        Me.btnStoFwithOutNotify.Name = "btnStoFwithOutNotify"
        Me.btnStoFwithOutNotify.Size = New System.Drawing.Size(95, 23)
        Me.btnStoFwithOutNotify.TabIndex = 32
        Me.btnStoFwithOutNotify.Text = "S To F"
        Me.btnStoFwithOutNotify.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnFtoSwithNotify)
        Me.GroupBox1.Controls.Add(Me.btnStoFwithNotify)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(356, 545)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 87)
        Me.GroupBox1.TabIndex = 255
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "With Notification"
        '
        'btnFtoSwithNotify
        '
        Me.btnFtoSwithNotify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFtoSwithNotify.Location = New System.Drawing.Point(142, 40)
        Me.btnFtoSwithNotify.Name = "btnFtoSwithNotify"
        Me.btnFtoSwithNotify.Size = New System.Drawing.Size(95, 23)
        Me.btnFtoSwithNotify.TabIndex = 31
        Me.btnFtoSwithNotify.Text = "F To S"
        Me.btnFtoSwithNotify.UseVisualStyleBackColor = True
        '
        'btnStoFwithNotify
        '
        Me.btnStoFwithNotify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStoFwithNotify.Location = New System.Drawing.Point(11, 40)
        Me.btnStoFwithNotify.Name = "btnStoFwithNotify"
        Me.btnStoFwithNotify.Size = New System.Drawing.Size(95, 23)
        Me.btnStoFwithNotify.TabIndex = 30
        Me.btnStoFwithNotify.Text = "S To F"
        Me.btnStoFwithNotify.UseVisualStyleBackColor = True
        '
        'frmUpdateTran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(935, 681)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnResendFail)
        Me.Controls.Add(Me.btnInpToTimeout)
        Me.Controls.Add(Me.btnReProcess)
        Me.Controls.Add(Me.btnInpToSuccess)
        Me.Controls.Add(Me.btnInProcess)
        Me.Controls.Add(Me.txtmessage)
        Me.Controls.Add(Me.btnAuto6)
        Me.Controls.Add(Me.btnAuto4)
        Me.Controls.Add(Me.btnAuto5)
        Me.Controls.Add(Me.btnSyn)
        Me.Controls.Add(Me.lblRecords)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnFail)
        Me.Controls.Add(Me.btnDiscard)
        Me.Controls.Add(Me.btnTimeOut)
        Me.Controls.Add(Me.btnSuc)
        Me.Controls.Add(Me.btnPending)
        Me.Controls.Add(Me.cmdclose)
        Me.Controls.Add(Me.chkall)
        Me.Controls.Add(Me.lsvinbox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmUpdateTran"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recharge Information"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
