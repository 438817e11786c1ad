' Stand-in for the third-party slider control gTrackBar.gTrackBar, which no package registry
' serves. Written only from what its callers in 005 (InteropTrackBar.designer.vb and
' InteropTrackBar.vb) use: a working slider that paints its track, ticks, slider and optional
' up/down buttons in the given colours, keeps Value between MinValue and MaxValue, follows the
' mouse (dragging, jumping to the mouse, paging with a repeat timer) and raises Scroll and
' ValueChanged. Properties its callers set but that this stand-in does not draw (Label*) are kept.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>Border, face and highlight colours of one state of the slider or the buttons.</summary>
Public Class ColorPack
    Public Property Border As Color = Color.DimGray
    Public Property Face As Color = Color.LightGray
    Public Property Highlight As Color = Color.White
End Class

''' <summary>The two ends of a linear gradient.</summary>
Public Class ColorLinearGradient
    Public Property ColorA As Color = Color.DimGray
    Public Property ColorB As Color = Color.DimGray
End Class

Public Class gTrackBar
    Inherits Control

    Public Enum eBrushStyle
        oSolid
        oLinear
        oBackwardDiagonal
        oForwardDiagonal
    End Enum

    Public Enum eShape
        oRectangle
        oEllipse
        oImage
    End Enum

    Public Enum eTickType
        oNone
        oUp
        oDown
        oBoth
    End Enum

    Public Enum eValueDivisor
        oOne = 1
        oTen = 10
        oHundred = 100
        oThousand = 1000
    End Enum

    Public Event Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    ' What a press started: nothing, a drag of the slider, paging towards the mouse, or a button.
    Private Enum Press
        None
        Drag
        Page
        ButtonLow
        ButtonHigh
    End Enum

    Private m_Min As Integer = 0
    Private m_Max As Integer = 100
    Private m_Value As Integer = 0
    Private m_Orientation As Orientation = Windows.Forms.Orientation.Horizontal
    Private m_SliderSize As New Size(10, 15)
    Private m_UpDownShow As Boolean
    Private m_Press As Press = Press.None
    Private m_DragOffset As Integer
    Private m_MousePoint As Point
    Private m_Hover As Boolean
    Private WithEvents m_MouseTimer As New Timer With {.Interval = 400}

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

#Region "Value"

    Public Property MinValue As Integer
        Get
            Return m_Min
        End Get
        Set(ByVal value As Integer)
            m_Min = value
            If m_Max < m_Min Then m_Max = m_Min
            Me.Value = m_Value
            Invalidate()
        End Set
    End Property

    Public Property MaxValue As Integer
        Get
            Return m_Max
        End Get
        Set(ByVal value As Integer)
            m_Max = value
            If m_Min > m_Max Then m_Min = m_Max
            Me.Value = m_Value
            Invalidate()
        End Set
    End Property

    ''' <summary>The position, always kept between MinValue and MaxValue.</summary>
    Public Property Value As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            value = Math.Max(m_Min, Math.Min(m_Max, value))
            If value = m_Value Then Return
            m_Value = value
            Invalidate()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property ChangeSmall As Integer = 1
    Public Property ChangeLarge As Integer = 10
    ''' <summary>A drag moves Value in whole steps of ChangeSmall from MinValue.</summary>
    Public Property SnapToValue As Boolean
    ''' <summary>A press on the track moves the slider to the mouse instead of paging.</summary>
    Public Property JumpToMouse As Boolean
    Public Property ValueDivisor As eValueDivisor = eValueDivisor.oOne
    Public Property ValueStrFormat As String

    ''' <summary>Value divided by ValueDivisor.</summary>
    Public Property ValueAdjusted As Single
        Get
            Return CSng(m_Value / ValueDivisor)
        End Get
        Set(ByVal value As Single)
            Me.Value = CInt(value * ValueDivisor)
        End Set
    End Property

#End Region
#Region "Appearance"

    Public Property Orientation As Orientation
        Get
            Return m_Orientation
        End Get
        Set(ByVal value As Orientation)
            m_Orientation = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Width along the track, height across it.</summary>
    Public Property SliderSize As Size
        Get
            Return m_SliderSize
        End Get
        Set(ByVal value As Size)
            m_SliderSize = value
            Invalidate()
        End Set
    End Property

    Public Property UpDownShow As Boolean
        Get
            Return m_UpDownShow
        End Get
        Set(ByVal value As Boolean)
            m_UpDownShow = value
            Invalidate()
        End Set
    End Property

    Public Property UpDownWidth As Integer = 10
    Public Property SliderShape As eShape = eShape.oRectangle
    Public Property SliderImage As Bitmap
    ''' <summary>Centre of the highlight in the slider face, from the slider's top left corner.</summary>
    Public Property SliderHighlightPt As PointF
    Public Property BrushStyle As eBrushStyle = eBrushStyle.oLinear
    Public Property BrushDirection As LinearGradientMode = LinearGradientMode.Vertical
    Public Property ColorUp As New ColorPack
    Public Property ColorHover As New ColorPack
    Public Property ColorDown As New ColorPack
    Public Property AButColor As New ColorPack
    Public Property ArrowColorUp As Color = Color.DimGray
    Public Property ArrowColorHover As Color = Color.Gray
    Public Property ArrowColorDown As Color = Color.Black
    ''' <summary>The track below the slider (SliderColorLow, SliderWidthLow) and above it (High).</summary>
    Public Property SliderColorLow As New ColorLinearGradient
    Public Property SliderColorHigh As New ColorLinearGradient
    Public Property SliderWidthLow As Single = 1
    Public Property SliderWidthHigh As Single = 1
    Public Property SliderCapStart As LineCap = LineCap.Flat
    Public Property SliderCapEnd As LineCap = LineCap.Flat
    Public Property TickType As eTickType = eTickType.oNone
    Public Property TickInterval As Integer = 10
    ''' <summary>Gap in pixels between the track and the ticks.</summary>
    Public Property TickOffset As Integer = 2
    ''' <summary>Tick length in pixels; TickThickness is the pen width.</summary>
    Public Property TickWidth As Integer = 3
    Public Property TickThickness As Single = 1
    Public Property TickColor As Color = Color.DimGray
    ''' <summary>While the slider is pressed, its value is written on it.</summary>
    Public Property FloatValue As Boolean
    Public Property FloatValueFont As Font = SystemFonts.DefaultFont
    Public Property FloatValueFontColor As Color = Color.DimGray
    ''' <summary>Size of the box of the floating value; 0, 0 sizes it to the text.</summary>
    Public Property ValueBoxSize As Size
    Public Property ShowFocus As Boolean
    Public Property Label As String
    Public Property LabelAlighnment As StringAlignment
    Public Property LabelColor As Color
    Public Property LabelFont As Font
    Public Property LabelPadding As Padding

#End Region
#Region "Geometry"

    Private ReadOnly Property Horizontal As Boolean
        Get
            Return m_Orientation = Windows.Forms.Orientation.Horizontal
        End Get
    End Property

    ' A point's position along the track: from the left edge, or up from the bottom when vertical.
    Private Function Along(ByVal p As Point) As Integer
        Return If(Horizontal, p.X, ClientSize.Height - p.Y)
    End Function

    Private Function ButtonSpace() As Integer
        Return If(m_UpDownShow, UpDownWidth, 0)
    End Function

    ' First and last pixel the slider centre can take.
    Private Sub TrackEnds(ByRef first As Integer, ByRef last As Integer)
        Dim length As Integer = If(Horizontal, ClientSize.Width, ClientSize.Height)
        first = ButtonSpace() + m_SliderSize.Width \ 2
        last = Math.Max(first, length - ButtonSpace() - (m_SliderSize.Width - m_SliderSize.Width \ 2))
    End Sub

    Private Function PosOfValue(ByVal v As Integer) As Integer
        Dim first, last As Integer
        TrackEnds(first, last)
        If m_Max = m_Min Then Return first
        Return first + CInt(CLng(v - m_Min) * (last - first) / (m_Max - m_Min))
    End Function

    Private Function ValueOfPos(ByVal pos As Integer) As Integer
        Dim first, last As Integer
        TrackEnds(first, last)
        If last = first Then Return m_Min
        Dim v As Integer = m_Min + CInt((pos - first) * CDbl(m_Max - m_Min) / (last - first))
        If SnapToValue AndAlso ChangeSmall > 0 Then v = m_Min + CInt((v - m_Min) / ChangeSmall) * ChangeSmall
        Return Math.Max(m_Min, Math.Min(m_Max, v))
    End Function

    ' A rectangle given along/across the track, turned into client coordinates.
    Private Function Box(ByVal along As Integer, ByVal across As Integer, ByVal length As Integer, ByVal thickness As Integer) As Rectangle
        If Horizontal Then Return New Rectangle(along, across, length, thickness)
        Return New Rectangle(across, ClientSize.Height - along - length, thickness, length)
    End Function

    Private Function Across() As Integer
        Return If(Horizontal, ClientSize.Height, ClientSize.Width)
    End Function

    Private Function SliderRect() As Rectangle
        Return Box(PosOfValue(m_Value) - m_SliderSize.Width \ 2, (Across() - m_SliderSize.Height) \ 2,
                   m_SliderSize.Width, m_SliderSize.Height)
    End Function

    Private Function ButtonRect(ByVal high As Boolean) As Rectangle
        Dim length As Integer = If(Horizontal, ClientSize.Width, ClientSize.Height)
        Return Box(If(high, length - UpDownWidth, 0), 0, UpDownWidth, Across())
    End Function

#End Region
#Region "Mouse"

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        m_MousePoint = e.Location
        If m_UpDownShow AndAlso ButtonRect(False).Contains(e.Location) Then
            StartRepeat(Press.ButtonLow)
        ElseIf m_UpDownShow AndAlso ButtonRect(True).Contains(e.Location) Then
            StartRepeat(Press.ButtonHigh)
        ElseIf SliderRect().Contains(e.Location) Then
            m_Press = Press.Drag
            m_DragOffset = Along(e.Location) - PosOfValue(m_Value)
        ElseIf JumpToMouse Then
            m_Press = Press.Drag
            m_DragOffset = 0
            MoveTo(ValueOfPos(Along(e.Location)), ScrollEventType.ThumbTrack)
        Else
            StartRepeat(Press.Page)
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        m_MousePoint = e.Location
        If m_Press = Press.Drag Then MoveTo(ValueOfPos(Along(e.Location) - m_DragOffset), ScrollEventType.ThumbTrack)
        Dim hover As Boolean = SliderRect().Contains(e.Location)
        If hover <> m_Hover Then m_Hover = hover : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        KillMouseTimer()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        m_Hover = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>Stops the repeat of a held press and ends the press.</summary>
    Public Sub KillMouseTimer()
        m_MouseTimer.Stop()
        m_MouseTimer.Interval = 400
        m_Press = Press.None
        Invalidate()
    End Sub

    Private Sub StartRepeat(ByVal what As Press)
        m_Press = what
        m_MouseTimer.Interval = 400
        StepOnce()
        m_MouseTimer.Start()
    End Sub

    Private Sub m_MouseTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_MouseTimer.Tick
        m_MouseTimer.Interval = 50
        StepOnce()
    End Sub

    ' One step of a held press: a button moves by ChangeSmall, the track pages by ChangeLarge
    ' towards the mouse until the slider is under it.
    Private Sub StepOnce()
        Select Case m_Press
            Case Press.ButtonLow
                MoveTo(m_Value - ChangeSmall, ScrollEventType.SmallDecrement)
            Case Press.ButtonHigh
                MoveTo(m_Value + ChangeSmall, ScrollEventType.SmallIncrement)
            Case Press.Page
                Dim mouse As Point = m_MousePoint
                If SliderRect().Contains(mouse) Then Return
                If Along(mouse) > PosOfValue(m_Value) Then
                    MoveTo(Math.Min(m_Value + ChangeLarge, ValueOfPos(Along(mouse))), ScrollEventType.LargeIncrement)
                Else
                    MoveTo(Math.Max(m_Value - ChangeLarge, ValueOfPos(Along(mouse))), ScrollEventType.LargeDecrement)
                End If
        End Select
    End Sub

    Private Sub MoveTo(ByVal v As Integer, ByVal how As ScrollEventType)
        Dim old As Integer = m_Value
        Me.Value = v
        If m_Value <> old Then RaiseEvent Scroll(Me, New ScrollEventArgs(how, old, m_Value))
    End Sub

#End Region
#Region "Painting"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim first, last As Integer
        TrackEnds(first, last)
        Dim pos As Integer = PosOfValue(m_Value)
        Dim mid As Integer = Across() \ 2
        DrawTrack(g, first, pos, mid, SliderColorLow, SliderWidthLow, SliderCapStart, LineCap.Flat)
        DrawTrack(g, pos, last, mid, SliderColorHigh, SliderWidthHigh, LineCap.Flat, SliderCapEnd)
        DrawTicks(g, mid)
        If m_UpDownShow Then
            DrawButton(g, ButtonRect(False), False)
            DrawButton(g, ButtonRect(True), True)
        End If
        DrawSlider(g, SliderRect())
        If ShowFocus AndAlso Focused Then ControlPaint.DrawFocusRectangle(g, ClientRectangle)
        MyBase.OnPaint(e)
    End Sub

    Private Function Pt(ByVal along As Integer, ByVal across As Integer) As Point
        Return If(Horizontal, New Point(along, across), New Point(across, ClientSize.Height - along))
    End Function

    Private Sub DrawTrack(ByVal g As Graphics, ByVal a As Integer, ByVal b As Integer, ByVal mid As Integer,
                          ByVal colors As ColorLinearGradient, ByVal width As Single, ByVal capA As LineCap, ByVal capB As LineCap)
        If b <= a OrElse width <= 0 Then Return
        Using brush As New LinearGradientBrush(Pt(a - 1, mid), Pt(b + 1, mid), colors.ColorA, colors.ColorB),
              pen As New Pen(brush, width) With {.StartCap = capA, .EndCap = capB}
            g.DrawLine(pen, Pt(a, mid), Pt(b, mid))
        End Using
    End Sub

    Private Sub DrawTicks(ByVal g As Graphics, ByVal mid As Integer)
        If TickType = eTickType.oNone OrElse TickInterval <= 0 Then Return
        If PosOfValue(m_Min + TickInterval) - PosOfValue(m_Min) < 2 Then Return
        Dim reach As Integer = CInt(Math.Ceiling(Math.Max(SliderWidthLow, SliderWidthHigh) / 2)) + TickOffset
        Using pen As New Pen(TickColor, TickThickness)
            For v As Integer = m_Min To m_Max Step TickInterval
                Dim p As Integer = PosOfValue(v)
                If TickType <> eTickType.oDown Then g.DrawLine(pen, Pt(p, mid - reach), Pt(p, mid - reach - TickWidth))
                If TickType <> eTickType.oUp Then g.DrawLine(pen, Pt(p, mid + reach), Pt(p, mid + reach + TickWidth))
            Next
        End Using
    End Sub

    Private Sub DrawButton(ByVal g As Graphics, ByVal r As Rectangle, ByVal high As Boolean)
        Dim pressed As Boolean = m_Press = If(high, Press.ButtonHigh, Press.ButtonLow)
        Dim hover As Boolean = r.Contains(PointToClient(Control.MousePosition))
        Using face As New SolidBrush(AButColor.Face), border As New Pen(AButColor.Border)
            g.FillRectangle(face, r)
            g.DrawRectangle(border, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
        ' A triangle pointing away from the track.
        Dim c As New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
        Dim s As Integer = Math.Max(2, Math.Min(r.Width, r.Height) \ 3)
        Dim tip As Integer = If(high, s, -s)
        Dim arrow As Point() = If(Horizontal,
            {New Point(c.X + tip, c.Y), New Point(c.X - tip, c.Y - s), New Point(c.X - tip, c.Y + s)},
            {New Point(c.X, c.Y - tip), New Point(c.X - s, c.Y + tip), New Point(c.X + s, c.Y + tip)})
        Using b As New SolidBrush(If(pressed, ArrowColorDown, If(hover, ArrowColorHover, ArrowColorUp)))
            g.FillPolygon(b, arrow)
        End Using
    End Sub

    Private Sub DrawSlider(ByVal g As Graphics, ByVal r As Rectangle)
        Dim colors As ColorPack = If(m_Press = Press.Drag, ColorDown, If(m_Hover, ColorHover, ColorUp))
        If SliderShape = eShape.oImage AndAlso SliderImage IsNot Nothing Then
            g.DrawImage(SliderImage, r)
        Else
            Using path As New GraphicsPath()
                If SliderShape = eShape.oEllipse Then path.AddEllipse(r) Else path.AddRectangle(r)
                Using face As Brush = FaceBrush(r, colors), border As New Pen(colors.Border)
                    g.FillPath(face, path)
                    If r.Width > 2 AndAlso r.Height > 2 Then
                        Using glow As New PathGradientBrush(path)
                            glow.CenterPoint = New PointF(r.X + SliderHighlightPt.X, r.Y + SliderHighlightPt.Y)
                            glow.CenterColor = Color.FromArgb(96, colors.Highlight)
                            glow.SurroundColors = {Color.FromArgb(0, colors.Highlight)}
                            g.FillPath(glow, path)
                        End Using
                    End If
                    g.DrawPath(border, path)
                End Using
            End Using
        End If
        If FloatValue AndAlso m_Press = Press.Drag Then DrawFloatValue(g, r)
    End Sub

    Private Function FaceBrush(ByVal r As Rectangle, ByVal colors As ColorPack) As Brush
        Select Case BrushStyle
            Case eBrushStyle.oLinear
                Return New LinearGradientBrush(New Rectangle(r.X, r.Y, Math.Max(1, r.Width), Math.Max(1, r.Height)),
                                               colors.Highlight, colors.Face, BrushDirection)
            Case eBrushStyle.oBackwardDiagonal
                Return New HatchBrush(HatchStyle.BackwardDiagonal, colors.Highlight, colors.Face)
            Case eBrushStyle.oForwardDiagonal
                Return New HatchBrush(HatchStyle.ForwardDiagonal, colors.Highlight, colors.Face)
            Case Else
                Return New SolidBrush(colors.Face)
        End Select
    End Function

    Private Sub DrawFloatValue(ByVal g As Graphics, ByVal r As Rectangle)
        Dim text As String = If(String.IsNullOrEmpty(ValueStrFormat), ValueAdjusted.ToString(), ValueAdjusted.ToString(ValueStrFormat))
        Dim boxSize As Size = If(ValueBoxSize.IsEmpty, Size.Ceiling(g.MeasureString(text, FloatValueFont)), ValueBoxSize)
        Dim box As New Rectangle(r.X + (r.Width - boxSize.Width) \ 2, r.Y + (r.Height - boxSize.Height) \ 2, boxSize.Width, boxSize.Height)
        Using b As New SolidBrush(FloatValueFontColor), f As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.DrawString(text, FloatValueFont, b, box, f)
        End Using
    End Sub

#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then m_MouseTimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
