<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropDVDToolbar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents Current As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Preview As System.Windows.Forms.ToolStripButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropDVDToolbar))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip
        Me.Open = New System.Windows.Forms.ToolStripButton
        Me.Save = New System.Windows.Forms.ToolStripButton
        Me.Current = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripSeparator
        Me.Preview = New System.Windows.Forms.ToolStripButton
        Me.ToolStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackgroundImage = CType(resources.GetObject("ToolStripMain.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Open, Me.Save, Me.Current, Me.ToolStripButton1, Me.Preview})
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Padding = New System.Windows.Forms.Padding(6, 2, 10, 0)
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(565, 25)
        Me.ToolStripMain.TabIndex = 3
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'Open
        '
        Me.Open.Image = CType(resources.GetObject("Open.Image"), System.Drawing.Image)
        Me.Open.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Open.Name = "Open"
        Me.Open.Size = New System.Drawing.Size(97, 20)
        Me.Open.Text = "Load settings"
        Me.Open.ToolTipText = "Load previously saved bitmap export settings"
        '
        'Save
        '
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(95, 20)
        Me.Save.Text = "Save settings"
        Me.Save.ToolTipText = "Save these settings for later use"
        '
        'Current
        '
        Me.Current.Image = CType(resources.GetObject("Current.Image"), System.Drawing.Image)
        Me.Current.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Current.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Current.Name = "Current"
        Me.Current.Size = New System.Drawing.Size(171, 20)
        Me.Current.Text = "Use current display settings"
        Me.Current.ToolTipText = "Set equivalent fields to Spot's current display settings"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(6, 23)
        '
        'Preview
        '
        Me.Preview.Image = CType(resources.GetObject("Preview.Image"), System.Drawing.Image)
        Me.Preview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(90, 20)
        Me.Preview.Text = "Full preview"
        Me.Preview.ToolTipText = "Show full live preview"
        '
        'InteropDVDToolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.ToolStripMain)
        Me.Name = "InteropDVDToolbar"
        Me.Size = New System.Drawing.Size(565, 25)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
