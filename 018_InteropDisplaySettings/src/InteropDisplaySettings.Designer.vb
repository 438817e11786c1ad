<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropDisplaySettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropDisplaySettings))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.Reset = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Save = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Open = New System.Windows.Forms.ToolStripButton()
        Me.VideoFormat = New System.Windows.Forms.ToolStripComboBox()
        Me.AspectRatio = New System.Windows.Forms.ToolStripComboBox()
        Me.DisplayFont = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackgroundImage = CType(resources.GetObject("ToolStripMain.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Reset, Me.ToolStripSeparator3, Me.Save, Me.ToolStripSeparator1, Me.Open, Me.VideoFormat, Me.AspectRatio, Me.DisplayFont})
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Padding = New System.Windows.Forms.Padding(6, 2, 10, 0)
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(980, 25)
        Me.ToolStripMain.TabIndex = 2
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'Reset
        '
        Me.Reset.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Reset.Image = CType(resources.GetObject("Reset.Image"), System.Drawing.Image)
        Me.Reset.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Reset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(83, 20)
        Me.Reset.Text = "Set default"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'Save
        '
        Me.Save.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(95, 20)
        Me.Save.Text = "Save settings"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'Open
        '
        Me.Open.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Open.Image = CType(resources.GetObject("Open.Image"), System.Drawing.Image)
        Me.Open.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Open.Name = "Open"
        Me.Open.Size = New System.Drawing.Size(97, 20)
        Me.Open.Text = "Load settings"
        Me.Open.ToolTipText = "Load settings"
        '
        'VideoFormat
        '
        Me.VideoFormat.AutoSize = False
        Me.VideoFormat.BackColor = System.Drawing.SystemColors.Window
        Me.VideoFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VideoFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.VideoFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VideoFormat.Items.AddRange(New Object() {"PAL (720 x 576, 4:3)", "NTSC (720 x 480, 4:3)", "ULTECH (720 x 512)", "HD (1280 x 720)", "HD (1920 x 1080)", "2K Flat (1998 x 1080)", "2K Scope (2048 x 858)", "PAL (720 x 576, 5:4)", "NTSC (720 x 480, 6:4)", "4K Flat (3996 x 2160)", "4K Scope (4096 x 1714)"})
        Me.VideoFormat.MaxDropDownItems = 11
        Me.VideoFormat.Name = "VideoFormat"
        Me.VideoFormat.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.VideoFormat.Size = New System.Drawing.Size(172, 21)
        '
        'AspectRatio
        '
        Me.AspectRatio.AutoSize = False
        Me.AspectRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AspectRatio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AspectRatio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AspectRatio.Items.AddRange(New Object() {"4:3", "16:9"})
        Me.AspectRatio.Name = "AspectRatio"
        Me.AspectRatio.Size = New System.Drawing.Size(66, 21)
        '
        'DisplayFont
        '
        Me.DisplayFont.Image = CType(resources.GetObject("DisplayFont.Image"), System.Drawing.Image)
        Me.DisplayFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DisplayFont.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.DisplayFont.Name = "DisplayFont"
        Me.DisplayFont.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.DisplayFont.Size = New System.Drawing.Size(96, 20)
        Me.DisplayFont.Text = "Display font"
        '
        'InteropDisplaySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.ToolStripMain)
        Me.Name = "InteropDisplaySettings"
        Me.Size = New System.Drawing.Size(980, 25)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents Reset As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VideoFormat As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AspectRatio As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DisplayFont As System.Windows.Forms.ToolStripButton
End Class
