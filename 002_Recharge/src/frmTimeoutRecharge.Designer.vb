<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeoutRecharge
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimeoutRecharge))
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.alltool = New System.Windows.Forms.ToolStripButton()
        Me.cmdclose = New System.Windows.Forms.Button()
        Me.chkall = New System.Windows.Forms.CheckBox()
        Me.counttool = New System.Windows.Forms.ToolStripButton()
        Me.lsvinbox = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.canceltool = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.deletetool = New System.Windows.Forms.ToolStripButton()
        Me.exporttool = New System.Windows.Forms.ToolStripButton()
        Me.btnFail = New System.Windows.Forms.Button()
        Me.btnSuc = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.cmdclose.Location = New System.Drawing.Point(440, 445)
        Me.cmdclose.Name = "cmdclose"
        Me.cmdclose.Size = New System.Drawing.Size(75, 23)
        Me.cmdclose.TabIndex = 253
        Me.cmdclose.Text = "Close"
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.BackColor = System.Drawing.Color.Transparent
        Me.chkall.Location = New System.Drawing.Point(22, 47)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(15, 14)
        Me.chkall.TabIndex = 252
        Me.chkall.UseVisualStyleBackColor = False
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
        'lsvinbox
        '
        Me.lsvinbox.CheckBoxes = True
        Me.lsvinbox.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvinbox.Location = New System.Drawing.Point(12, 44)
        Me.lsvinbox.Name = "lsvinbox"
        Me.lsvinbox.Size = New System.Drawing.Size(911, 377)
        Me.lsvinbox.SmallImageList = Me.ImageList1
        Me.lsvinbox.TabIndex = 251
        Me.lsvinbox.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrow-down.gif")
        Me.ImageList1.Images.SetKeyName(1, "arrow-up.gif")
        '
        'canceltool
        '
        Me.canceltool.Image = My.Resources.Document_Cancel
        Me.canceltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.canceltool.Name = "canceltool"
        Me.canceltool.Size = New System.Drawing.Size(63, 22)
        Me.canceltool.Text = "Cancel"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deletetool, Me.exporttool, Me.canceltool, Me.counttool, Me.alltool})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(935, 25)
        Me.ToolStrip1.TabIndex = 250
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'deletetool
        '
        Me.deletetool.Image = My.Resources.Document_Delete
        Me.deletetool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.deletetool.Name = "deletetool"
        Me.deletetool.Size = New System.Drawing.Size(60, 22)
        Me.deletetool.Text = "Delete"
        '
        'exporttool
        '
        Me.exporttool.Image = My.Resources.Export
        Me.exporttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.exporttool.Name = "exporttool"
        Me.exporttool.Size = New System.Drawing.Size(60, 22)
        Me.exporttool.Text = "Export"
        '
        'btnFail
        '
        Me.btnFail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFail.Location = New System.Drawing.Point(116, 439)
        Me.btnFail.Name = "btnFail"
        Me.btnFail.Size = New System.Drawing.Size(105, 23)
        Me.btnFail.TabIndex = 255
        Me.btnFail.Text = "Failed"
        Me.btnFail.UseVisualStyleBackColor = True
        '
        'btnSuc
        '
        Me.btnSuc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSuc.Location = New System.Drawing.Point(12, 439)
        Me.btnSuc.Name = "btnSuc"
        Me.btnSuc.Size = New System.Drawing.Size(95, 23)
        Me.btnSuc.TabIndex = 254
        Me.btnSuc.Text = "Success"
        Me.btnSuc.UseVisualStyleBackColor = True
        '
        'frmTimeoutRecharge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(935, 474)
        Me.Controls.Add(Me.btnFail)
        Me.Controls.Add(Me.btnSuc)
        Me.Controls.Add(Me.cmdclose)
        Me.Controls.Add(Me.chkall)
        Me.Controls.Add(Me.lsvinbox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmTimeoutRecharge"
        Me.Text = "Timeout Recharge"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents alltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdclose As System.Windows.Forms.Button
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents counttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents lsvinbox As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents canceltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents deletetool As System.Windows.Forms.ToolStripButton
    Friend WithEvents exporttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFail As System.Windows.Forms.Button
    Friend WithEvents btnSuc As System.Windows.Forms.Button

End Class
