<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropUserControl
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropUserControl))
        Me.panelToolStrip = New System.Windows.Forms.Panel()
        Me.PanelBorder = New System.Windows.Forms.Panel()
        Me.ToolStripIndex = New System.Windows.Forms.ToolStrip()
        Me.General = New System.Windows.Forms.ToolStripButton()
        Me.Parameters = New System.Windows.Forms.ToolStripButton()
        Me.Checks = New System.Windows.Forms.ToolStripButton()
        Me.TextEditing = New System.Windows.Forms.ToolStripButton()
        Me.CueEditing = New System.Windows.Forms.ToolStripButton()
        Me.Files = New System.Windows.Forms.ToolStripButton()
        Me.Customise = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Media = New System.Windows.Forms.ToolStripButton()
        Me.panelToolStrip.SuspendLayout()
        Me.PanelBorder.SuspendLayout()
        Me.ToolStripIndex.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelToolStrip
        '
        Me.panelToolStrip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelToolStrip.BackColor = System.Drawing.Color.DarkGray
        Me.panelToolStrip.Controls.Add(Me.PanelBorder)
        Me.panelToolStrip.Location = New System.Drawing.Point(3, 3)
        Me.panelToolStrip.Name = "panelToolStrip"
        Me.panelToolStrip.Padding = New System.Windows.Forms.Padding(1)
        Me.panelToolStrip.Size = New System.Drawing.Size(132, 489)
        Me.panelToolStrip.TabIndex = 6
        '
        'PanelBorder
        '
        Me.PanelBorder.BackColor = System.Drawing.Color.White
        Me.PanelBorder.Controls.Add(Me.ToolStripIndex)
        Me.PanelBorder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBorder.Location = New System.Drawing.Point(1, 1)
        Me.PanelBorder.Name = "PanelBorder"
        Me.PanelBorder.Padding = New System.Windows.Forms.Padding(9, 9, 7, 9)
        Me.PanelBorder.Size = New System.Drawing.Size(130, 487)
        Me.PanelBorder.TabIndex = 0
        '
        'ToolStripIndex
        '
        Me.ToolStripIndex.AutoSize = False
        Me.ToolStripIndex.BackColor = System.Drawing.Color.White
        Me.ToolStripIndex.CanOverflow = False
        Me.ToolStripIndex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripIndex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripIndex.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIndex.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripIndex.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.General, Me.Parameters, Me.Checks, Me.TextEditing, Me.CueEditing, Me.Files, Me.Customise, Me.ToolStripSeparator1, Me.Media})
        Me.ToolStripIndex.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripIndex.Location = New System.Drawing.Point(9, 9)
        Me.ToolStripIndex.Name = "ToolStripIndex"
        Me.ToolStripIndex.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripIndex.ShowItemToolTips = False
        Me.ToolStripIndex.Size = New System.Drawing.Size(114, 469)
        Me.ToolStripIndex.TabIndex = 0
        Me.ToolStripIndex.Text = "ToolStrip1"
        '
        'General
        '
        Me.General.Checked = True
        Me.General.CheckOnClick = True
        Me.General.CheckState = System.Windows.Forms.CheckState.Checked
        Me.General.Image = CType(resources.GetObject("General.Image"), System.Drawing.Image)
        Me.General.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.General.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.General.Name = "General"
        Me.General.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.General.Size = New System.Drawing.Size(112, 55)
        Me.General.Text = "General"
        Me.General.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Parameters
        '
        Me.Parameters.CheckOnClick = True
        Me.Parameters.Image = CType(resources.GetObject("Parameters.Image"), System.Drawing.Image)
        Me.Parameters.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Parameters.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Parameters.Name = "Parameters"
        Me.Parameters.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Parameters.Size = New System.Drawing.Size(112, 55)
        Me.Parameters.Text = "Parameters"
        Me.Parameters.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Checks
        '
        Me.Checks.CheckOnClick = True
        Me.Checks.Image = CType(resources.GetObject("Checks.Image"), System.Drawing.Image)
        Me.Checks.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Checks.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.Checks.Name = "Checks"
        Me.Checks.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Checks.Size = New System.Drawing.Size(112, 55)
        Me.Checks.Text = "Checks"
        Me.Checks.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TextEditing
        '
        Me.TextEditing.CheckOnClick = True
        Me.TextEditing.Image = CType(resources.GetObject("TextEditing.Image"), System.Drawing.Image)
        Me.TextEditing.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TextEditing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TextEditing.Name = "TextEditing"
        Me.TextEditing.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TextEditing.Size = New System.Drawing.Size(112, 55)
        Me.TextEditing.Text = "Text Editing"
        Me.TextEditing.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CueEditing
        '
        Me.CueEditing.CheckOnClick = True
        Me.CueEditing.Image = CType(resources.GetObject("CueEditing.Image"), System.Drawing.Image)
        Me.CueEditing.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CueEditing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CueEditing.Name = "CueEditing"
        Me.CueEditing.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.CueEditing.Size = New System.Drawing.Size(112, 55)
        Me.CueEditing.Text = "Cue Editing"
        Me.CueEditing.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Files
        '
        Me.Files.CheckOnClick = True
        Me.Files.Image = CType(resources.GetObject("Files.Image"), System.Drawing.Image)
        Me.Files.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Files.ImageTransparentColor = System.Drawing.Color.Black
        Me.Files.Name = "Files"
        Me.Files.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Files.Size = New System.Drawing.Size(112, 55)
        Me.Files.Text = "Files"
        Me.Files.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Customise
        '
        Me.Customise.CheckOnClick = True
        Me.Customise.Image = CType(resources.GetObject("Customise.Image"), System.Drawing.Image)
        Me.Customise.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Customise.ImageTransparentColor = System.Drawing.Color.Black
        Me.Customise.Name = "Customise"
        Me.Customise.Padding = New System.Windows.Forms.Padding(3)
        Me.Customise.Size = New System.Drawing.Size(112, 55)
        Me.Customise.Text = "Customise"
        Me.Customise.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(112, 6)
        '
        'Media
        '
        Me.Media.Image = CType(resources.GetObject("Media.Image"), System.Drawing.Image)
        Me.Media.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Media.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Media.Name = "Media"
        Me.Media.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Media.Size = New System.Drawing.Size(112, 55)
        Me.Media.Text = "Media Preferences"
        Me.Media.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'InteropUserControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.panelToolStrip)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "InteropUserControl"
        Me.Size = New System.Drawing.Size(138, 495)
        Me.panelToolStrip.ResumeLayout(False)
        Me.PanelBorder.ResumeLayout(False)
        Me.ToolStripIndex.ResumeLayout(False)
        Me.ToolStripIndex.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelToolStrip As System.Windows.Forms.Panel
    Friend WithEvents ToolStripIndex As System.Windows.Forms.ToolStrip
    Friend WithEvents General As System.Windows.Forms.ToolStripButton
    Friend WithEvents Parameters As System.Windows.Forms.ToolStripButton
    Friend WithEvents Checks As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextEditing As System.Windows.Forms.ToolStripButton
    Friend WithEvents CueEditing As System.Windows.Forms.ToolStripButton
    Friend WithEvents Files As System.Windows.Forms.ToolStripButton
    Friend WithEvents Media As System.Windows.Forms.ToolStripButton
    Friend WithEvents Customise As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelBorder As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
