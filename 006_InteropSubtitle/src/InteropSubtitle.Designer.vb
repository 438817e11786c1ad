Partial Class InteropSubtitle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropSubtitle))
        Me.PanelSubtitle = New System.Windows.Forms.Panel()
        Me.txtSubtitle = New System.Windows.Forms.Label()
        Me.PanelBorder = New System.Windows.Forms.Panel()
        Me.PanelDurationBack = New System.Windows.Forms.Panel()
        Me.mskDuration = New System.Windows.Forms.MaskedTextBox()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.labelRow = New System.Windows.Forms.Label()
        Me.labelLines = New System.Windows.Forms.Label()
        Me.PanelGapBack = New System.Windows.Forms.Panel()
        Me.mskGapToLast = New System.Windows.Forms.MaskedTextBox()
        Me.mskTimeIn = New System.Windows.Forms.MaskedTextBox()
        Me.mskTimeOut = New System.Windows.Forms.MaskedTextBox()
        Me.pnlDurationColor = New System.Windows.Forms.Panel()
        Me.labelSubNr = New System.Windows.Forms.Label()
        Me.labelCharsLineOne = New System.Windows.Forms.Label()
        Me.labelCharsLineTwo = New System.Windows.Forms.Label()
        Me.labelCPS = New System.Windows.Forms.Label()
        Me.PanelSubtitle.SuspendLayout()
        Me.PanelBorder.SuspendLayout()
        Me.PanelDurationBack.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.PanelGapBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSubtitle
        '
        Me.PanelSubtitle.BackColor = System.Drawing.Color.White
        Me.PanelSubtitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelSubtitle.Controls.Add(Me.txtSubtitle)
        Me.PanelSubtitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelSubtitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSubtitle.Location = New System.Drawing.Point(1, 27)
        Me.PanelSubtitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelSubtitle.Name = "PanelSubtitle"
        Me.PanelSubtitle.Padding = New System.Windows.Forms.Padding(20, 10, 20, 10)
        Me.PanelSubtitle.Size = New System.Drawing.Size(576, 79)
        Me.PanelSubtitle.TabIndex = 18
        '
        'txtSubtitle
        '
        Me.txtSubtitle.BackColor = System.Drawing.Color.Transparent
        Me.txtSubtitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubtitle.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubtitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtSubtitle.Location = New System.Drawing.Point(20, 10)
        Me.txtSubtitle.Name = "txtSubtitle"
        Me.txtSubtitle.Size = New System.Drawing.Size(536, 59)
        Me.txtSubtitle.TabIndex = 1
        Me.txtSubtitle.Text = "Inside a snowflake"
        Me.txtSubtitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSubtitle.UseMnemonic = False
        '
        'PanelBorder
        '
        Me.PanelBorder.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.PanelBorder.Controls.Add(Me.PanelDurationBack)
        Me.PanelBorder.Controls.Add(Me.PanelSubtitle)
        Me.PanelBorder.Controls.Add(Me.PanelInfo)
        Me.PanelBorder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBorder.Location = New System.Drawing.Point(0, 0)
        Me.PanelBorder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelBorder.Name = "PanelBorder"
        Me.PanelBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBorder.Size = New System.Drawing.Size(578, 107)
        Me.PanelBorder.TabIndex = 19
        '
        'PanelDurationBack
        '
        Me.PanelDurationBack.BackColor = System.Drawing.Color.White
        Me.PanelDurationBack.Controls.Add(Me.mskDuration)
        Me.PanelDurationBack.Location = New System.Drawing.Point(422, 1)
        Me.PanelDurationBack.Name = "PanelDurationBack"
        Me.PanelDurationBack.Size = New System.Drawing.Size(43, 25)
        Me.PanelDurationBack.TabIndex = 20
        '
        'mskDuration
        '
        Me.mskDuration.BackColor = System.Drawing.Color.White
        Me.mskDuration.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mskDuration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mskDuration.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDuration.ForeColor = System.Drawing.Color.Gray
        Me.mskDuration.Location = New System.Drawing.Point(4, 4)
        Me.mskDuration.Mask = "##:##"
        Me.mskDuration.Name = "mskDuration"
        Me.mskDuration.Size = New System.Drawing.Size(35, 16)
        Me.mskDuration.TabIndex = 17
        Me.mskDuration.TabStop = False
        Me.mskDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelInfo
        '
        Me.PanelInfo.BackColor = System.Drawing.Color.White
        Me.PanelInfo.BackgroundImage = CType(resources.GetObject("PanelInfo.BackgroundImage"), System.Drawing.Image)
        Me.PanelInfo.Controls.Add(Me.labelRow)
        Me.PanelInfo.Controls.Add(Me.labelLines)
        Me.PanelInfo.Controls.Add(Me.PanelGapBack)
        Me.PanelInfo.Controls.Add(Me.mskTimeIn)
        Me.PanelInfo.Controls.Add(Me.mskTimeOut)
        Me.PanelInfo.Controls.Add(Me.pnlDurationColor)
        Me.PanelInfo.Controls.Add(Me.labelSubNr)
        Me.PanelInfo.Controls.Add(Me.labelCharsLineOne)
        Me.PanelInfo.Controls.Add(Me.labelCharsLineTwo)
        Me.PanelInfo.Controls.Add(Me.labelCPS)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInfo.Location = New System.Drawing.Point(1, 1)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(576, 26)
        Me.PanelInfo.TabIndex = 19
        '
        'labelRow
        '
        Me.labelRow.BackColor = System.Drawing.Color.Transparent
        Me.labelRow.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelRow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelRow.Location = New System.Drawing.Point(94, 0)
        Me.labelRow.Name = "labelRow"
        Me.labelRow.Size = New System.Drawing.Size(45, 25)
        Me.labelRow.TabIndex = 21
        Me.labelRow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelLines
        '
        Me.labelLines.BackColor = System.Drawing.Color.LightCoral
        Me.labelLines.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLines.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelLines.Location = New System.Drawing.Point(47, 0)
        Me.labelLines.Name = "labelLines"
        Me.labelLines.Size = New System.Drawing.Size(45, 25)
        Me.labelLines.TabIndex = 20
        Me.labelLines.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelLines.Visible = False
        '
        'PanelGapBack
        '
        Me.PanelGapBack.BackColor = System.Drawing.Color.Transparent
        Me.PanelGapBack.Controls.Add(Me.mskGapToLast)
        Me.PanelGapBack.Location = New System.Drawing.Point(277, 0)
        Me.PanelGapBack.Name = "PanelGapBack"
        Me.PanelGapBack.Size = New System.Drawing.Size(45, 25)
        Me.PanelGapBack.TabIndex = 19
        '
        'mskGapToLast
        '
        Me.mskGapToLast.BackColor = System.Drawing.Color.White
        Me.mskGapToLast.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mskGapToLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mskGapToLast.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskGapToLast.ForeColor = System.Drawing.Color.Gray
        Me.mskGapToLast.Location = New System.Drawing.Point(3, 4)
        Me.mskGapToLast.Mask = "##:##"
        Me.mskGapToLast.Name = "mskGapToLast"
        Me.mskGapToLast.Size = New System.Drawing.Size(39, 16)
        Me.mskGapToLast.TabIndex = 19
        Me.mskGapToLast.TabStop = False
        Me.mskGapToLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mskTimeIn
        '
        Me.mskTimeIn.BackColor = System.Drawing.Color.White
        Me.mskTimeIn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mskTimeIn.Enabled = False
        Me.mskTimeIn.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTimeIn.ForeColor = System.Drawing.Color.Gray
        Me.mskTimeIn.Location = New System.Drawing.Point(328, 4)
        Me.mskTimeIn.Mask = "##:##:##:##"
        Me.mskTimeIn.Name = "mskTimeIn"
        Me.mskTimeIn.Size = New System.Drawing.Size(76, 16)
        Me.mskTimeIn.TabIndex = 18
        Me.mskTimeIn.TabStop = False
        '
        'mskTimeOut
        '
        Me.mskTimeOut.BackColor = System.Drawing.Color.White
        Me.mskTimeOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mskTimeOut.Enabled = False
        Me.mskTimeOut.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTimeOut.ForeColor = System.Drawing.Color.Gray
        Me.mskTimeOut.Location = New System.Drawing.Point(486, 4)
        Me.mskTimeOut.Mask = "##:##:##:##"
        Me.mskTimeOut.Name = "mskTimeOut"
        Me.mskTimeOut.Size = New System.Drawing.Size(76, 16)
        Me.mskTimeOut.TabIndex = 15
        Me.mskTimeOut.TabStop = False
        '
        'pnlDurationColor
        '
        Me.pnlDurationColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlDurationColor.Location = New System.Drawing.Point(563, 0)
        Me.pnlDurationColor.Name = "pnlDurationColor"
        Me.pnlDurationColor.Size = New System.Drawing.Size(15, 25)
        Me.pnlDurationColor.TabIndex = 10
        '
        'labelSubNr
        '
        Me.labelSubNr.AutoSize = True
        Me.labelSubNr.BackColor = System.Drawing.Color.Transparent
        Me.labelSubNr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSubNr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelSubNr.Location = New System.Drawing.Point(2, 4)
        Me.labelSubNr.Name = "labelSubNr"
        Me.labelSubNr.Size = New System.Drawing.Size(15, 16)
        Me.labelSubNr.TabIndex = 5
        Me.labelSubNr.Text = "2"
        '
        'labelCharsLineOne
        '
        Me.labelCharsLineOne.BackColor = System.Drawing.Color.LightCoral
        Me.labelCharsLineOne.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCharsLineOne.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelCharsLineOne.Location = New System.Drawing.Point(139, 0)
        Me.labelCharsLineOne.Name = "labelCharsLineOne"
        Me.labelCharsLineOne.Size = New System.Drawing.Size(45, 25)
        Me.labelCharsLineOne.TabIndex = 6
        Me.labelCharsLineOne.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCharsLineTwo
        '
        Me.labelCharsLineTwo.BackColor = System.Drawing.Color.Transparent
        Me.labelCharsLineTwo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCharsLineTwo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelCharsLineTwo.Location = New System.Drawing.Point(185, 0)
        Me.labelCharsLineTwo.Name = "labelCharsLineTwo"
        Me.labelCharsLineTwo.Size = New System.Drawing.Size(45, 25)
        Me.labelCharsLineTwo.TabIndex = 7
        Me.labelCharsLineTwo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCPS
        '
        Me.labelCPS.BackColor = System.Drawing.Color.Transparent
        Me.labelCPS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCPS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labelCPS.Location = New System.Drawing.Point(231, 0)
        Me.labelCPS.Name = "labelCPS"
        Me.labelCPS.Size = New System.Drawing.Size(45, 25)
        Me.labelCPS.TabIndex = 8
        Me.labelCPS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InteropSubtitle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelBorder)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "InteropSubtitle"
        Me.Size = New System.Drawing.Size(578, 107)
        Me.PanelSubtitle.ResumeLayout(False)
        Me.PanelBorder.ResumeLayout(False)
        Me.PanelDurationBack.ResumeLayout(False)
        Me.PanelDurationBack.PerformLayout()
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.PanelGapBack.ResumeLayout(False)
        Me.PanelGapBack.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelSubtitle As System.Windows.Forms.Panel
    Friend WithEvents txtSubtitle As System.Windows.Forms.Label
    Friend WithEvents PanelBorder As System.Windows.Forms.Panel
    Friend WithEvents labelSubNr As System.Windows.Forms.Label
    Friend WithEvents labelCPS As System.Windows.Forms.Label
    Friend WithEvents labelCharsLineTwo As System.Windows.Forms.Label
    Friend WithEvents labelCharsLineOne As System.Windows.Forms.Label
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlDurationColor As System.Windows.Forms.Panel
    Friend WithEvents mskTimeOut As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskTimeIn As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskDuration As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskGapToLast As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PanelDurationBack As System.Windows.Forms.Panel
    Friend WithEvents PanelGapBack As System.Windows.Forms.Panel
    Friend WithEvents labelLines As System.Windows.Forms.Label
    Friend WithEvents labelRow As System.Windows.Forms.Label

End Class
