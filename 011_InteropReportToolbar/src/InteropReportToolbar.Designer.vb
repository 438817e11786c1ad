<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropReportToolbar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropReportToolbar))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.Separator = New System.Windows.Forms.ToolStripSeparator()
        Me.btnProperties = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSort = New System.Windows.Forms.ToolStripButton()
        Me.btnErrors = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnStats = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnReferences = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1.SuspendLayout()
        Me.ToolStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ToolStripMain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(704, 496)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Panel2.Size = New System.Drawing.Size(702, 467)
        Me.Panel2.TabIndex = 1
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripMain.BackgroundImage = CType(resources.GetObject("ToolStripMain.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripMain.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnClose, Me.Separator, Me.btnProperties, Me.btnPrint, Me.btnSave, Me.btnRefresh, Me.ToolStripSeparator3, Me.btnSort, Me.btnErrors, Me.ToolStripSeparator1, Me.btnStats, Me.ToolStripSeparator2, Me.btnReferences, Me.ToolStripSeparator4, Me.ToolStripSeparator5})
        Me.ToolStripMain.Location = New System.Drawing.Point(1, 1)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(702, 27)
        Me.ToolStripMain.TabIndex = 0
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'btnClose
        '
        Me.btnClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(23, 20)
        Me.btnClose.Text = "ToolStripButton3"
        Me.btnClose.ToolTipText = "Close report"
        '
        'Separator
        '
        Me.Separator.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Separator.Name = "Separator"
        Me.Separator.Size = New System.Drawing.Size(6, 23)
        '
        'btnProperties
        '
        Me.btnProperties.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProperties.Image = CType(resources.GetObject("btnProperties.Image"), System.Drawing.Image)
        Me.btnProperties.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.Size = New System.Drawing.Size(23, 20)
        Me.btnProperties.Text = "ToolStripButton5"
        Me.btnProperties.ToolTipText = "Show options for this list "
        '
        'btnPrint
        '
        Me.btnPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 20)
        Me.btnPrint.Text = "ToolStripButton1"
        Me.btnPrint.ToolTipText = "Print this list"
        '
        'btnSave
        '
        Me.btnSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 20)
        Me.btnSave.Text = "ToolStripButton2"
        Me.btnSave.ToolTipText = "Save list to external text file"
        '
        'btnRefresh
        '
        Me.btnRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(23, 20)
        Me.btnRefresh.Text = "ToolStripButton5"
        Me.btnRefresh.ToolTipText = "Refresh list"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'btnSort
        '
        Me.btnSort.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSort.Image = CType(resources.GetObject("btnSort.Image"), System.Drawing.Image)
        Me.btnSort.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(23, 20)
        Me.btnSort.Text = "ToolStripButton1"
        Me.btnSort.ToolTipText = "Sort Errors List"
        '
        'btnErrors
        '
        Me.btnErrors.AutoSize = False
        Me.btnErrors.Checked = True
        Me.btnErrors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnErrors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnErrors.ForeColor = System.Drawing.Color.Black
        Me.btnErrors.Image = CType(resources.GetObject("btnErrors.Image"), System.Drawing.Image)
        Me.btnErrors.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnErrors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnErrors.Name = "btnErrors"
        Me.btnErrors.Size = New System.Drawing.Size(93, 20)
        Me.btnErrors.Text = "Errors"
        Me.btnErrors.ToolTipText = "Show all errors in this file"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(15, 23)
        '
        'btnStats
        '
        Me.btnStats.AutoSize = False
        Me.btnStats.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnStats.ForeColor = System.Drawing.Color.Black
        Me.btnStats.Image = CType(resources.GetObject("btnStats.Image"), System.Drawing.Image)
        Me.btnStats.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnStats.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStats.Name = "btnStats"
        Me.btnStats.Size = New System.Drawing.Size(93, 20)
        Me.btnStats.Text = "Statistics"
        Me.btnStats.ToolTipText = "Show the statistics for this file"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'btnReferences
        '
        Me.btnReferences.AutoSize = False
        Me.btnReferences.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnReferences.ForeColor = System.Drawing.Color.Black
        Me.btnReferences.Image = CType(resources.GetObject("btnReferences.Image"), System.Drawing.Image)
        Me.btnReferences.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnReferences.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReferences.Name = "btnReferences"
        Me.btnReferences.Padding = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.btnReferences.Size = New System.Drawing.Size(93, 20)
        Me.btnReferences.Text = "References"
        Me.btnReferences.ToolTipText = "Find all references to a word or phrase"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 23)
        '
        'InteropReportToolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "InteropReportToolbar"
        Me.Size = New System.Drawing.Size(704, 496)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnErrors As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStats As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnReferences As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSort As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
End Class
