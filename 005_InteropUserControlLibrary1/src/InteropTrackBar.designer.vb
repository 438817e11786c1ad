<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropTrackBar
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
        Dim SliderHighlightPt As System.Drawing.PointF
        Dim ColorPack1 As gTrackBar.ColorPack = New gTrackBar.ColorPack
        Dim ColorPack2 As gTrackBar.ColorPack = New gTrackBar.ColorPack
        Dim ColorPack3 As gTrackBar.ColorPack = New gTrackBar.ColorPack
        Dim ColorPack4 As gTrackBar.ColorPack = New gTrackBar.ColorPack
        Dim ColorLinearGradient1 As gTrackBar.ColorLinearGradient = New gTrackBar.ColorLinearGradient
        Dim ColorLinearGradient2 As gTrackBar.ColorLinearGradient = New gTrackBar.ColorLinearGradient
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropTrackBar))
        Me.vTrackBar = New gTrackBar.gTrackBar
        Me.SuspendLayout()
        '
        'vTrackBar
        '
        ColorPack1.Border = System.Drawing.Color.Transparent
        ColorPack1.Face = System.Drawing.Color.Transparent
        ColorPack1.Highlight = System.Drawing.Color.Transparent
        Me.vTrackBar.AButColor = ColorPack1
        Me.vTrackBar.ArrowColorDown = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.vTrackBar.ArrowColorHover = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.vTrackBar.ArrowColorUp = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.vTrackBar.BackColor = System.Drawing.Color.Transparent
        Me.vTrackBar.BrushDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.vTrackBar.BrushStyle = gTrackBar.gTrackBar.eBrushStyle.oBackwardDiagonal
        ColorPack2.Border = System.Drawing.Color.DarkGray
        ColorPack2.Face = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(51, Byte), Integer))
        ColorPack2.Highlight = System.Drawing.Color.White
        Me.vTrackBar.ColorDown = ColorPack2
        ColorPack3.Border = System.Drawing.Color.Silver
        ColorPack3.Face = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(108, Byte), Integer))
        ColorPack3.Highlight = System.Drawing.Color.White
        Me.vTrackBar.ColorHover = ColorPack3
        ColorPack4.Border = System.Drawing.Color.LightGray
        ColorPack4.Face = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(216, Byte), Integer))
        ColorPack4.Highlight = System.Drawing.Color.White
        Me.vTrackBar.ColorUp = ColorPack4
        Me.vTrackBar.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.vTrackBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vTrackBar.FloatValue = False
        Me.vTrackBar.FloatValueFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vTrackBar.FloatValueFontColor = System.Drawing.Color.DimGray
        Me.vTrackBar.JumpToMouse = True
        Me.vTrackBar.Label = "Hi"
        Me.vTrackBar.LabelAlighnment = System.Drawing.StringAlignment.Center
        Me.vTrackBar.LabelColor = System.Drawing.Color.LightSalmon
        Me.vTrackBar.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vTrackBar.LabelPadding = New System.Windows.Forms.Padding(0)
        Me.vTrackBar.Location = New System.Drawing.Point(0, 0)
        Me.vTrackBar.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.vTrackBar.MaxValue = 5000
        Me.vTrackBar.Name = "vTrackBar"
        Me.vTrackBar.ShowFocus = False
        Me.vTrackBar.Size = New System.Drawing.Size(448, 25)
        ColorLinearGradient1.ColorA = System.Drawing.Color.DimGray
        ColorLinearGradient1.ColorB = System.Drawing.Color.DimGray
        Me.vTrackBar.SliderColorHigh = ColorLinearGradient1
        ColorLinearGradient2.ColorA = System.Drawing.Color.DimGray
        ColorLinearGradient2.ColorB = System.Drawing.Color.DimGray
        Me.vTrackBar.SliderColorLow = ColorLinearGradient2
        SliderHighlightPt = CType(resources.GetObject("vTrackBar.SliderHighlightPt"), System.Drawing.PointF)
        Me.vTrackBar.SliderHighlightPt = SliderHighlightPt
        Me.vTrackBar.SliderImage = CType(resources.GetObject("vTrackBar.SliderImage"), System.Drawing.Bitmap)
        Me.vTrackBar.SliderShape = gTrackBar.gTrackBar.eShape.oRectangle
        Me.vTrackBar.SliderSize = New System.Drawing.Size(10, 15)
        Me.vTrackBar.SliderWidthHigh = 1.0!
        Me.vTrackBar.SliderWidthLow = 1.0!
        Me.vTrackBar.TabIndex = 10
        Me.vTrackBar.TabStop = False
        Me.vTrackBar.Tag = ""
        Me.vTrackBar.TickThickness = 1.0!
        Me.vTrackBar.TickWidth = 1
        Me.vTrackBar.UpDownWidth = 10
        Me.vTrackBar.Value = 0
        Me.vTrackBar.ValueAdjusted = 0.0!
        Me.vTrackBar.ValueBoxSize = New System.Drawing.Size(0, 0)
        Me.vTrackBar.ValueDivisor = gTrackBar.gTrackBar.eValueDivisor.oOne
        Me.vTrackBar.ValueStrFormat = Nothing
        '
        'InteropTrackBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.vTrackBar)
        Me.Name = "InteropTrackBar"
        Me.Size = New System.Drawing.Size(448, 25)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents vTrackBar As gTrackBar.gTrackBar

End Class
