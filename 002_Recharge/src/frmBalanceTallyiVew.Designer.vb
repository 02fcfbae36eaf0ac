<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBalanceTallyiVew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBalanceTallyiVew))
        Me.lsvinbox = New System.Windows.Forms.ListView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.deletetool = New System.Windows.Forms.ToolStripButton()
        Me.serachtool = New System.Windows.Forms.ToolStripButton()
        Me.markreadtool = New System.Windows.Forms.ToolStripButton()
        Me.exporttool = New System.Windows.Forms.ToolStripButton()
        Me.canceltool = New System.Windows.Forms.ToolStripButton()
        Me.counttool = New System.Windows.Forms.ToolStripButton()
        Me.alltool = New System.Windows.Forms.ToolStripButton()
        Me.chkall = New System.Windows.Forms.CheckBox()
        Me.lblRecords = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsvinbox
        '
        Me.lsvinbox.CheckBoxes = True
        Me.lsvinbox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvinbox.Location = New System.Drawing.Point(12, 47)
        Me.lsvinbox.Name = "lsvinbox"
        Me.lsvinbox.Size = New System.Drawing.Size(911, 377)
        Me.lsvinbox.TabIndex = 25
        Me.lsvinbox.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deletetool, Me.serachtool, Me.markreadtool, Me.exporttool, Me.canceltool, Me.counttool, Me.alltool})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(935, 25)
        Me.ToolStrip1.TabIndex = 26
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'deletetool
        '
        Me.deletetool.Image = Global.Recharge.My.Resources.Resources.Document_Delete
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
        Me.serachtool.Visible = False
        '
        'markreadtool
        '
        Me.markreadtool.Image = Global.Recharge.My.Resources.Resources.MarkRead
        Me.markreadtool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.markreadtool.Name = "markreadtool"
        Me.markreadtool.Size = New System.Drawing.Size(97, 22)
        Me.markreadtool.Text = "Mark as Read"
        Me.markreadtool.Visible = False
        '
        'exporttool
        '
        Me.exporttool.Image = Global.Recharge.My.Resources.Resources.Export
        Me.exporttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.exporttool.Name = "exporttool"
        Me.exporttool.Size = New System.Drawing.Size(60, 22)
        Me.exporttool.Text = "Export"
        Me.exporttool.Visible = False
        '
        'canceltool
        '
        Me.canceltool.Image = Global.Recharge.My.Resources.Resources.Document_Cancel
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
        'alltool
        '
        Me.alltool.Image = CType(resources.GetObject("alltool.Image"), System.Drawing.Image)
        Me.alltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alltool.Name = "alltool"
        Me.alltool.Size = New System.Drawing.Size(41, 22)
        Me.alltool.Text = "All"
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.BackColor = System.Drawing.Color.Transparent
        Me.chkall.Location = New System.Drawing.Point(17, 53)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(15, 14)
        Me.chkall.TabIndex = 27
        Me.chkall.UseVisualStyleBackColor = False
        '
        'lblRecords
        '
        Me.lblRecords.AutoSize = True
        Me.lblRecords.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecords.Location = New System.Drawing.Point(833, 444)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(25, 13)
        Me.lblRecords.TabIndex = 221
        Me.lblRecords.Text = "---"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(416, 439)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 222
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmBalanceTallyiVew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(935, 492)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblRecords)
        Me.Controls.Add(Me.chkall)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lsvinbox)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmBalanceTallyiVew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Balance Tally View"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsvinbox As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents deletetool As System.Windows.Forms.ToolStripButton
    Friend WithEvents serachtool As System.Windows.Forms.ToolStripButton
    Friend WithEvents markreadtool As System.Windows.Forms.ToolStripButton
    Friend WithEvents exporttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents canceltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents counttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents alltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents lblRecords As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
