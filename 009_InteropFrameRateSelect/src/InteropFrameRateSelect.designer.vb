<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropFrameRateSelect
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu59 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu60 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.mnu48 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(3, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(287, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.TabStop = True
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.AutoSize = False
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu15, Me.mnu23, Me.mnu24, Me.mnu25, Me.mnu29, Me.mnu30, Me.mnu48, Me.mnu50, Me.mnu59, Me.mnu60})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.ToolStripMenuItem1.ShowShortcutKeys = False
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(281, 23)
        Me.ToolStripMenuItem1.Text = "Selected frame rate: 23.976 fps"
        Me.ToolStripMenuItem1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnu15
        '
        Me.mnu15.CheckOnClick = True
        Me.mnu15.Name = "mnu15"
        Me.mnu15.Size = New System.Drawing.Size(173, 22)
        Me.mnu15.Text = "15 fps"
        '
        'mnu23
        '
        Me.mnu23.CheckOnClick = True
        Me.mnu23.Name = "mnu23"
        Me.mnu23.Size = New System.Drawing.Size(173, 22)
        Me.mnu23.Text = "23.976 fps"
        '
        'mnu24
        '
        Me.mnu24.CheckOnClick = True
        Me.mnu24.Name = "mnu24"
        Me.mnu24.Size = New System.Drawing.Size(173, 22)
        Me.mnu24.Text = "24 fps"
        '
        'mnu25
        '
        Me.mnu25.CheckOnClick = True
        Me.mnu25.Name = "mnu25"
        Me.mnu25.Size = New System.Drawing.Size(173, 22)
        Me.mnu25.Text = "PAL (25 fps)"
        '
        'mnu29
        '
        Me.mnu29.CheckOnClick = True
        Me.mnu29.Name = "mnu29"
        Me.mnu29.Size = New System.Drawing.Size(173, 22)
        Me.mnu29.Text = "NTSC DF (29.97 fps)"
        '
        'mnu30
        '
        Me.mnu30.CheckOnClick = True
        Me.mnu30.Name = "mnu30"
        Me.mnu30.Size = New System.Drawing.Size(173, 22)
        Me.mnu30.Text = "NTSC NDF (30 fps)"
        '
        'mnu50
        '
        Me.mnu50.CheckOnClick = True
        Me.mnu50.Name = "mnu50"
        Me.mnu50.Size = New System.Drawing.Size(173, 22)
        Me.mnu50.Text = "50 fps"
        '
        'mnu59
        '
        Me.mnu59.CheckOnClick = True
        Me.mnu59.Name = "mnu59"
        Me.mnu59.Size = New System.Drawing.Size(173, 22)
        Me.mnu59.Text = "59.94 fps"
        '
        'mnu60
        '
        Me.mnu60.CheckOnClick = True
        Me.mnu60.Name = "mnu60"
        Me.mnu60.Size = New System.Drawing.Size(173, 22)
        Me.mnu60.Text = "60 fps"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(289, 30)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.Controls.Add(Me.MenuStrip1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(287, 28)
        Me.Panel2.TabIndex = 0
        '
        'mnu48
        '
        Me.mnu48.CheckOnClick = True
        Me.mnu48.Name = "mnu48"
        Me.mnu48.Size = New System.Drawing.Size(173, 22)
        Me.mnu48.Text = "HFR (48 fps)"
        '
        'InteropFrameRateSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "InteropFrameRateSelect"
        Me.Size = New System.Drawing.Size(289, 30)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents mnu48 As System.Windows.Forms.ToolStripMenuItem

End Class
