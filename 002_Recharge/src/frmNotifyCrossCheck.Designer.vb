<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotifyCrossCheck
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotifyCrossCheck))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.chkall = New System.Windows.Forms.CheckBox
        Me.lsvinbox = New System.Windows.Forms.ListView
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.deletetool = New System.Windows.Forms.ToolStripButton
        Me.counttool = New System.Windows.Forms.ToolStripButton
        Me.serachtool = New System.Windows.Forms.ToolStripButton
        Me.markreadtool = New System.Windows.Forms.ToolStripButton
        Me.exporttool = New System.Windows.Forms.ToolStripButton
        Me.canceltool = New System.Windows.Forms.ToolStripButton
        Me.alltool = New System.Windows.Forms.ToolStripButton
        Me.btnclose = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrow-down.gif")
        Me.ImageList1.Images.SetKeyName(1, "arrow-up.gif")
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.BackColor = System.Drawing.Color.Transparent
        Me.chkall.Location = New System.Drawing.Point(22, 65)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(15, 14)
        Me.chkall.TabIndex = 248
        Me.chkall.UseVisualStyleBackColor = False
        '
        'lsvinbox
        '
        Me.lsvinbox.CheckBoxes = True
        Me.lsvinbox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvinbox.Location = New System.Drawing.Point(12, 62)
        Me.lsvinbox.Name = "lsvinbox"
        Me.lsvinbox.Size = New System.Drawing.Size(911, 377)
        Me.lsvinbox.SmallImageList = Me.ImageList1
        Me.lsvinbox.TabIndex = 247
        Me.lsvinbox.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deletetool, Me.counttool, Me.serachtool, Me.markreadtool, Me.exporttool, Me.canceltool, Me.alltool})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(935, 25)
        Me.ToolStrip1.TabIndex = 246
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'deletetool
        '
        Me.deletetool.Image = My.Resources.Resources.Document_Delete
        Me.deletetool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.deletetool.Name = "deletetool"
        Me.deletetool.Size = New System.Drawing.Size(60, 22)
        Me.deletetool.Text = "Delete"
        Me.deletetool.Visible = False
        '
        'counttool
        '
        Me.counttool.Image = CType(resources.GetObject("counttool.Image"), System.Drawing.Image)
        Me.counttool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.counttool.Name = "counttool"
        Me.counttool.Size = New System.Drawing.Size(60, 22)
        Me.counttool.Text = "Notify"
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
        Me.exporttool.Visible = False
        '
        'canceltool
        '
        Me.canceltool.Image = My.Resources.Resources.Document_Cancel
        Me.canceltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.canceltool.Name = "canceltool"
        Me.canceltool.Size = New System.Drawing.Size(63, 22)
        Me.canceltool.Text = "Cancel"
        '
        'alltool
        '
        Me.alltool.Image = CType(resources.GetObject("alltool.Image"), System.Drawing.Image)
        Me.alltool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alltool.Name = "alltool"
        Me.alltool.Size = New System.Drawing.Size(41, 22)
        Me.alltool.Text = "All"
        Me.alltool.Visible = False
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(413, 455)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 23)
        Me.btnclose.TabIndex = 0
        Me.btnclose.Text = "Close"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'frmNotifyCrossCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(935, 490)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.chkall)
        Me.Controls.Add(Me.lsvinbox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmNotifyCrossCheck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notify Cross Check"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents lsvinbox As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents deletetool As System.Windows.Forms.ToolStripButton
    Friend WithEvents serachtool As System.Windows.Forms.ToolStripButton
    Friend WithEvents markreadtool As System.Windows.Forms.ToolStripButton
    Friend WithEvents exporttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents canceltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents counttool As System.Windows.Forms.ToolStripButton
    Friend WithEvents alltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnclose As System.Windows.Forms.Button
End Class
