<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInbox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInbox))
        Me.lsvinbox = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.deletetool = New System.Windows.Forms.ToolStripButton
        Me.btnUnread = New System.Windows.Forms.ToolStripButton
        Me.exporttool = New System.Windows.Forms.ToolStripButton
        Me.serachtool = New System.Windows.Forms.ToolStripButton
        Me.canceltool = New System.Windows.Forms.ToolStripButton
        Me.counttool = New System.Windows.Forms.ToolStripButton
        Me.alltool = New System.Windows.Forms.ToolStripButton
        Me.Load2Dic = New System.Windows.Forms.ToolStripButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.chkall = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdreset = New System.Windows.Forms.Button
        Me.txtdtto = New System.Windows.Forms.TextBox
        Me.txtdtfrom = New System.Windows.Forms.TextBox
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtmobile = New System.Windows.Forms.TextBox
        Me.txtmes = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdcancel = New System.Windows.Forms.Button
        Me.cmdsearch = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lsvcount = New System.Windows.Forms.ListView
        Me.cmdok = New System.Windows.Forms.Button
        Me.cmdclose = New System.Windows.Forms.Button
        Me.txtmessage = New System.Windows.Forms.RichTextBox
        Me.lblRecords = New System.Windows.Forms.Label
        Me.PnlMsgParser = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSerDict = New System.Windows.Forms.TextBox
        Me.rdbFailPhrs = New System.Windows.Forms.RadioButton
        Me.rdbSerDwnPhrs = New System.Windows.Forms.RadioButton
        Me.rdbSuccPhrs = New System.Windows.Forms.RadioButton
        Me.rdbFailGram = New System.Windows.Forms.RadioButton
        Me.rdbSerDwnGram = New System.Windows.Forms.RadioButton
        Me.rdbSuccGram = New System.Windows.Forms.RadioButton
        Me.txtDictMess = New System.Windows.Forms.RichTextBox
        Me.btnSub = New System.Windows.Forms.Button
        Me.rdbSerDwnMess = New System.Windows.Forms.RadioButton
        Me.rdbFailMess = New System.Windows.Forms.RadioButton
        Me.rdbSuccMess = New System.Windows.Forms.RadioButton
        Me.cmdclse = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PnlMsgParser.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsvinbox
        '
        Me.lsvinbox.CheckBoxes = True
        Me.lsvinbox.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvinbox.Location = New System.Drawing.Point(9, 46)
        Me.lsvinbox.Name = "lsvinbox"
        Me.lsvinbox.Size = New System.Drawing.Size(800, 350)
        Me.lsvinbox.SmallImageList = Me.ImageList1
        Me.lsvinbox.TabIndex = 0
        Me.lsvinbox.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrow-down.gif")
        Me.ImageList1.Images.SetKeyName(1, "arrow-up.gif")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 399)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Message"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deletetool, Me.btnUnread, Me.exporttool, Me.serachtool, Me.canceltool, Me.counttool, Me.alltool, Me.Load2Dic})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(817, 25)
        Me.ToolStrip1.TabIndex = 15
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
        'btnUnread
        '
        Me.btnUnread.Image = CType(resources.GetObject("btnUnread.Image"), System.Drawing.Image)
        Me.btnUnread.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnread.Name = "btnUnread"
        Me.btnUnread.Size = New System.Drawing.Size(65, 22)
        Me.btnUnread.Text = "Unread"
        '
        'exporttool
        '
        Me.exporttool.Image = My.Resources.Resources.Export
        Me.exporttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.exporttool.Name = "exporttool"
        Me.exporttool.Size = New System.Drawing.Size(60, 22)
        Me.exporttool.Text = "Export"
        '
        'serachtool
        '
        Me.serachtool.Image = CType(resources.GetObject("serachtool.Image"), System.Drawing.Image)
        Me.serachtool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.serachtool.Name = "serachtool"
        Me.serachtool.Size = New System.Drawing.Size(62, 22)
        Me.serachtool.Text = "Search"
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
        '
        'alltool
        '
        Me.alltool.Image = CType(resources.GetObject("alltool.Image"), System.Drawing.Image)
        Me.alltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alltool.Name = "alltool"
        Me.alltool.Size = New System.Drawing.Size(41, 22)
        Me.alltool.Text = "All"
        '
        'Load2Dic
        '
        Me.Load2Dic.Image = My.Resources.Resources.MarkRead
        Me.Load2Dic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Load2Dic.Name = "Load2Dic"
        Me.Load2Dic.Size = New System.Drawing.Size(127, 22)
        Me.Load2Dic.Text = "Load To Dictionary"
        '
        'SaveFileDialog1
        '
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.BackColor = System.Drawing.Color.Transparent
        Me.chkall.Location = New System.Drawing.Point(19, 49)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(15, 14)
        Me.chkall.TabIndex = 1
        Me.chkall.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdreset)
        Me.Panel1.Controls.Add(Me.txtdtto)
        Me.Panel1.Controls.Add(Me.txtdtfrom)
        Me.Panel1.Controls.Add(Me.dtpto)
        Me.Panel1.Controls.Add(Me.dtpfrom)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtmobile)
        Me.Panel1.Controls.Add(Me.txtmes)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmdcancel)
        Me.Panel1.Controls.Add(Me.cmdsearch)
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(209, 108)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(441, 144)
        Me.Panel1.TabIndex = 16
        Me.Panel1.Visible = False
        '
        'cmdreset
        '
        Me.cmdreset.Location = New System.Drawing.Point(182, 111)
        Me.cmdreset.Name = "cmdreset"
        Me.cmdreset.Size = New System.Drawing.Size(75, 23)
        Me.cmdreset.TabIndex = 225
        Me.cmdreset.Text = "Reset"
        Me.cmdreset.UseVisualStyleBackColor = True
        '
        'txtdtto
        '
        Me.txtdtto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtto.Location = New System.Drawing.Point(276, 15)
        Me.txtdtto.Name = "txtdtto"
        Me.txtdtto.Size = New System.Drawing.Size(100, 22)
        Me.txtdtto.TabIndex = 222
        '
        'txtdtfrom
        '
        Me.txtdtfrom.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtfrom.Location = New System.Drawing.Point(126, 14)
        Me.txtdtfrom.Name = "txtdtfrom"
        Me.txtdtfrom.Size = New System.Drawing.Size(97, 22)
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
        'txtmobile
        '
        Me.txtmobile.Location = New System.Drawing.Point(126, 42)
        Me.txtmobile.Name = "txtmobile"
        Me.txtmobile.Size = New System.Drawing.Size(131, 21)
        Me.txtmobile.TabIndex = 0
        '
        'txtmes
        '
        Me.txtmes.Location = New System.Drawing.Point(126, 70)
        Me.txtmes.Name = "txtmes"
        Me.txtmes.Size = New System.Drawing.Size(231, 21)
        Me.txtmes.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Message :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Mobile No:"
        '
        'cmdcancel
        '
        Me.cmdcancel.Location = New System.Drawing.Point(351, 111)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdcancel.TabIndex = 3
        Me.cmdcancel.Text = "Cancel"
        Me.cmdcancel.UseVisualStyleBackColor = True
        '
        'cmdsearch
        '
        Me.cmdsearch.Location = New System.Drawing.Point(13, 111)
        Me.cmdsearch.Name = "cmdsearch"
        Me.cmdsearch.Size = New System.Drawing.Size(75, 23)
        Me.cmdsearch.TabIndex = 2
        Me.cmdsearch.Text = "Search"
        Me.cmdsearch.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lsvcount)
        Me.Panel2.Controls.Add(Me.cmdok)
        Me.Panel2.Location = New System.Drawing.Point(283, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(317, 309)
        Me.Panel2.TabIndex = 17
        '
        'lsvcount
        '
        Me.lsvcount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvcount.Location = New System.Drawing.Point(4, 3)
        Me.lsvcount.Name = "lsvcount"
        Me.lsvcount.Size = New System.Drawing.Size(310, 265)
        Me.lsvcount.SmallImageList = Me.ImageList1
        Me.lsvcount.TabIndex = 4
        Me.lsvcount.UseCompatibleStateImageBehavior = False
        '
        'cmdok
        '
        Me.cmdok.Location = New System.Drawing.Point(124, 274)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(75, 23)
        Me.cmdok.TabIndex = 3
        Me.cmdok.Text = "OK"
        Me.cmdok.UseVisualStyleBackColor = True
        '
        'cmdclose
        '
        Me.cmdclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdclose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdclose.Location = New System.Drawing.Point(377, 489)
        Me.cmdclose.Name = "cmdclose"
        Me.cmdclose.Size = New System.Drawing.Size(75, 23)
        Me.cmdclose.TabIndex = 23
        Me.cmdclose.Text = "Close"
        '
        'txtmessage
        '
        Me.txtmessage.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmessage.Location = New System.Drawing.Point(9, 417)
        Me.txtmessage.Name = "txtmessage"
        Me.txtmessage.Size = New System.Drawing.Size(800, 63)
        Me.txtmessage.TabIndex = 219
        Me.txtmessage.Text = ""
        '
        'lblRecords
        '
        Me.lblRecords.AutoSize = True
        Me.lblRecords.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecords.Location = New System.Drawing.Point(711, 483)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(0, 13)
        Me.lblRecords.TabIndex = 220
        '
        'PnlMsgParser
        '
        Me.PnlMsgParser.Controls.Add(Me.Label11)
        Me.PnlMsgParser.Controls.Add(Me.Label5)
        Me.PnlMsgParser.Controls.Add(Me.txtSerDict)
        Me.PnlMsgParser.Controls.Add(Me.rdbFailPhrs)
        Me.PnlMsgParser.Controls.Add(Me.rdbSerDwnPhrs)
        Me.PnlMsgParser.Controls.Add(Me.rdbSuccPhrs)
        Me.PnlMsgParser.Controls.Add(Me.rdbFailGram)
        Me.PnlMsgParser.Controls.Add(Me.rdbSerDwnGram)
        Me.PnlMsgParser.Controls.Add(Me.rdbSuccGram)
        Me.PnlMsgParser.Controls.Add(Me.txtDictMess)
        Me.PnlMsgParser.Controls.Add(Me.btnSub)
        Me.PnlMsgParser.Controls.Add(Me.rdbSerDwnMess)
        Me.PnlMsgParser.Controls.Add(Me.rdbFailMess)
        Me.PnlMsgParser.Controls.Add(Me.rdbSuccMess)
        Me.PnlMsgParser.Controls.Add(Me.cmdclse)
        Me.PnlMsgParser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PnlMsgParser.Location = New System.Drawing.Point(166, 67)
        Me.PnlMsgParser.Name = "PnlMsgParser"
        Me.PnlMsgParser.Size = New System.Drawing.Size(571, 296)
        Me.PnlMsgParser.TabIndex = 226
        Me.PnlMsgParser.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(26, 165)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(534, 15)
        Me.Label11.TabIndex = 244
        Me.Label11.Text = "(Use <mobileno>,<amt>,<bal>,<txid>,<txidname>,<txidalpha><anytext>,<anytextalpha>" & _
            ",<mytxid>)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(120, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 243
        Me.Label5.Text = "Service :"
        '
        'txtSerDict
        '
        Me.txtSerDict.Enabled = False
        Me.txtSerDict.Location = New System.Drawing.Point(198, 11)
        Me.txtSerDict.Name = "txtSerDict"
        Me.txtSerDict.Size = New System.Drawing.Size(157, 21)
        Me.txtSerDict.TabIndex = 242
        '
        'rdbFailPhrs
        '
        Me.rdbFailPhrs.AutoSize = True
        Me.rdbFailPhrs.Location = New System.Drawing.Point(361, 89)
        Me.rdbFailPhrs.Name = "rdbFailPhrs"
        Me.rdbFailPhrs.Size = New System.Drawing.Size(87, 17)
        Me.rdbFailPhrs.TabIndex = 241
        Me.rdbFailPhrs.TabStop = True
        Me.rdbFailPhrs.Text = "Fail Phrase"
        Me.rdbFailPhrs.UseVisualStyleBackColor = True
        '
        'rdbSerDwnPhrs
        '
        Me.rdbSerDwnPhrs.AutoSize = True
        Me.rdbSerDwnPhrs.Location = New System.Drawing.Point(361, 134)
        Me.rdbSerDwnPhrs.Name = "rdbSerDwnPhrs"
        Me.rdbSerDwnPhrs.Size = New System.Drawing.Size(147, 17)
        Me.rdbSerDwnPhrs.TabIndex = 240
        Me.rdbSerDwnPhrs.TabStop = True
        Me.rdbSerDwnPhrs.Text = "Service Down Phrase"
        Me.rdbSerDwnPhrs.UseVisualStyleBackColor = True
        '
        'rdbSuccPhrs
        '
        Me.rdbSuccPhrs.AutoSize = True
        Me.rdbSuccPhrs.Location = New System.Drawing.Point(361, 49)
        Me.rdbSuccPhrs.Name = "rdbSuccPhrs"
        Me.rdbSuccPhrs.Size = New System.Drawing.Size(114, 17)
        Me.rdbSuccPhrs.TabIndex = 239
        Me.rdbSuccPhrs.TabStop = True
        Me.rdbSuccPhrs.Text = "Success Phrase"
        Me.rdbSuccPhrs.UseVisualStyleBackColor = True
        '
        'rdbFailGram
        '
        Me.rdbFailGram.AutoSize = True
        Me.rdbFailGram.Location = New System.Drawing.Point(29, 89)
        Me.rdbFailGram.Name = "rdbFailGram"
        Me.rdbFailGram.Size = New System.Drawing.Size(103, 17)
        Me.rdbFailGram.TabIndex = 238
        Me.rdbFailGram.TabStop = True
        Me.rdbFailGram.Text = "Fail Grammer"
        Me.rdbFailGram.UseVisualStyleBackColor = True
        '
        'rdbSerDwnGram
        '
        Me.rdbSerDwnGram.AutoSize = True
        Me.rdbSerDwnGram.Location = New System.Drawing.Point(29, 134)
        Me.rdbSerDwnGram.Name = "rdbSerDwnGram"
        Me.rdbSerDwnGram.Size = New System.Drawing.Size(163, 17)
        Me.rdbSerDwnGram.TabIndex = 237
        Me.rdbSerDwnGram.TabStop = True
        Me.rdbSerDwnGram.Text = "Service Down Grammer"
        Me.rdbSerDwnGram.UseVisualStyleBackColor = True
        '
        'rdbSuccGram
        '
        Me.rdbSuccGram.AutoSize = True
        Me.rdbSuccGram.Location = New System.Drawing.Point(29, 49)
        Me.rdbSuccGram.Name = "rdbSuccGram"
        Me.rdbSuccGram.Size = New System.Drawing.Size(130, 17)
        Me.rdbSuccGram.TabIndex = 236
        Me.rdbSuccGram.TabStop = True
        Me.rdbSuccGram.Text = "Success Grammer"
        Me.rdbSuccGram.UseVisualStyleBackColor = True
        '
        'txtDictMess
        '
        Me.txtDictMess.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDictMess.Location = New System.Drawing.Point(22, 183)
        Me.txtDictMess.Name = "txtDictMess"
        Me.txtDictMess.Size = New System.Drawing.Size(538, 80)
        Me.txtDictMess.TabIndex = 227
        Me.txtDictMess.Text = ""
        '
        'btnSub
        '
        Me.btnSub.Location = New System.Drawing.Point(171, 269)
        Me.btnSub.Name = "btnSub"
        Me.btnSub.Size = New System.Drawing.Size(89, 23)
        Me.btnSub.TabIndex = 235
        Me.btnSub.Text = "Submit"
        Me.btnSub.UseVisualStyleBackColor = True
        '
        'rdbSerDwnMess
        '
        Me.rdbSerDwnMess.AutoSize = True
        Me.rdbSerDwnMess.Location = New System.Drawing.Point(198, 134)
        Me.rdbSerDwnMess.Name = "rdbSerDwnMess"
        Me.rdbSerDwnMess.Size = New System.Drawing.Size(157, 17)
        Me.rdbSerDwnMess.TabIndex = 234
        Me.rdbSerDwnMess.TabStop = True
        Me.rdbSerDwnMess.Text = "Service Down Message"
        Me.rdbSerDwnMess.UseVisualStyleBackColor = True
        '
        'rdbFailMess
        '
        Me.rdbFailMess.AutoSize = True
        Me.rdbFailMess.Location = New System.Drawing.Point(198, 93)
        Me.rdbFailMess.Name = "rdbFailMess"
        Me.rdbFailMess.Size = New System.Drawing.Size(97, 17)
        Me.rdbFailMess.TabIndex = 233
        Me.rdbFailMess.TabStop = True
        Me.rdbFailMess.Text = "Fail Message"
        Me.rdbFailMess.UseVisualStyleBackColor = True
        '
        'rdbSuccMess
        '
        Me.rdbSuccMess.AutoSize = True
        Me.rdbSuccMess.Location = New System.Drawing.Point(198, 49)
        Me.rdbSuccMess.Name = "rdbSuccMess"
        Me.rdbSuccMess.Size = New System.Drawing.Size(124, 17)
        Me.rdbSuccMess.TabIndex = 227
        Me.rdbSuccMess.TabStop = True
        Me.rdbSuccMess.Text = "Success Message"
        Me.rdbSuccMess.UseVisualStyleBackColor = True
        '
        'cmdclse
        '
        Me.cmdclse.Location = New System.Drawing.Point(266, 269)
        Me.cmdclse.Name = "cmdclse"
        Me.cmdclse.Size = New System.Drawing.Size(89, 23)
        Me.cmdclse.TabIndex = 232
        Me.cmdclse.Text = "Close"
        Me.cmdclse.UseVisualStyleBackColor = True
        '
        'frmInbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(817, 516)
        Me.Controls.Add(Me.PnlMsgParser)
        Me.Controls.Add(Me.lblRecords)
        Me.Controls.Add(Me.txtmessage)
        Me.Controls.Add(Me.cmdclose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkall)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lsvinbox)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmInbox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inbox"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.PnlMsgParser.ResumeLayout(False)
        Me.PnlMsgParser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsvinbox As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents deletetool As System.Windows.Forms.ToolStripButton
    Friend WithEvents Load2Dic As System.Windows.Forms.ToolStripButton
    Friend WithEvents exporttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents serachtool As System.Windows.Forms.ToolStripButton
    Friend WithEvents canceltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtmobile As System.Windows.Forms.TextBox
    Friend WithEvents txtmes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdcancel As System.Windows.Forms.Button
    Friend WithEvents cmdsearch As System.Windows.Forms.Button
    Friend WithEvents counttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lsvcount As System.Windows.Forms.ListView
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents cmdclose As System.Windows.Forms.Button
    Friend WithEvents alltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdreset As System.Windows.Forms.Button
    Friend WithEvents txtdtto As System.Windows.Forms.TextBox
    Friend WithEvents txtdtfrom As System.Windows.Forms.TextBox
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtmessage As System.Windows.Forms.RichTextBox
    Friend WithEvents lblRecords As System.Windows.Forms.Label
    Friend WithEvents btnUnread As System.Windows.Forms.ToolStripButton
    Friend WithEvents PnlMsgParser As System.Windows.Forms.Panel
    Friend WithEvents cmdclse As System.Windows.Forms.Button
    Friend WithEvents rdbSuccMess As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFailMess As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerDwnMess As System.Windows.Forms.RadioButton
    Friend WithEvents btnSub As System.Windows.Forms.Button
    Friend WithEvents txtDictMess As System.Windows.Forms.RichTextBox
    Friend WithEvents rdbSuccGram As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFailGram As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerDwnGram As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFailPhrs As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerDwnPhrs As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSuccPhrs As System.Windows.Forms.RadioButton
    Friend WithEvents txtSerDict As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
