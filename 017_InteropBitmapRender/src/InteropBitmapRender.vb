Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports FreeImageAPI

''' <summary>
''' COM hosts locate the class, its default interface and its event interface by the three GUID
''' constants below, so they have to stay fixed for any host that has already registered or
''' referenced this control.
''' </summary>
<ComClass(InteropBitmapRender.ClassId, InteropBitmapRender.InterfaceId, InteropBitmapRender.EventsId)> _
Public Class InteropBitmapRender

#Region "Constants"
    Public Const ClassId As String = "700042b1-eb72-47b6-96a5-17399016950a"
    Public Const InterfaceId As String = "4736cece-f9ac-4424-9d76-5c96c53e67d9"
    Public Const EventsId As String = "1030b5a8-139f-4483-9c1e-4cd580ff17b0"
#End Region

#Region "COM Registration"
    ''' <summary>
    ''' The framework's COM registration runs this with the type being registered, and the
    ''' control-specific registry work is left to ComRegistration.RegisterControl. EditorBrowsable
    ''' keeps the member out of IntelliSense.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' Counterpart of Register, run when the assembly is unregistered from COM; it passes the same
    ''' type to ComRegistration.UnregisterControl.
    ''' </summary>
    <ComUnregisterFunction()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "Interop Events"
    ''' <summary>
    ''' Parameterless events give COM hosts a simple sink signature; Shadows hides the inherited
    ''' Click so the COM interface exposes this one instead.
    ''' </summary>
    Public Shadows Event Click()
    Public Event DblClick()

    ''' <summary>
    ''' Forwards the inherited Click to the shadowing COM event; DoubleClick is forwarded the same
    ''' way as DblClick just below.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Interop Properties"
    ''' <summary>
    ''' Visible and Enabled are redeclared with Shadows only to pass straight through to the base,
    ''' so they appear on the class interface that COM clients use.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Colours cross the COM boundary as OLE colour integers, converted both ways by the helpers.
    ''' FontColor and KaraokeColor use the same conversion, while BorderColor expects a plain ARGB
    ''' integer instead.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports Nothing and the setter always clears the base image. A non-null
    ''' value also shows a modal information box, which blocks the caller until the user dismisses
    ''' it.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If Not (value Is Nothing) Then MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            MyBase.BackgroundImage = Nothing
        End Set
    End Property
#End Region

#Region "Interop Methods"
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ' Keeps tabbing between COM host controls and this control working
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Raise the Load event for COM hosts
        Me.OnCreateControl()
    End Sub

    ''' <summary>
    ''' COM hosts do not raise Enter. It is raised on WM_SETFOCUS, and on a mouse button press over
    ''' a child when focus is outside the control. WM_DESTROY disposes the control unless disposal
    ''' is already under way or the handle is only being recreated.
    ''' </summary>
    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_DESTROY As Integer = &H2
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New EventArgs())
        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso _
            (m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN) Then
            ' A click counts as entering the control only while focus is outside it; a click on a
            ' child when focus is already inside raises nothing extra.
            If Not Me.ContainsFocus Then
                Me.OnEnter(New EventArgs())
            End If
        ElseIf m.Msg = WM_DESTROY AndAlso Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
            ' Make sure the host cleans the control up
            Me.Dispose()
        End If

        ' Every message, including the three handled above, still goes to the base WndProc, so
        ' default processing is never skipped. For WM_DESTROY that happens after Dispose has
        ' already run.
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' Each child added to the control is handed to ActiveXControlHelpers.WireUpHandlers
        ' together with ValidationHandler, so events from that child can drive the Leave and
        ' validation sequence below.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ' Raises the Leave, Validating and Validated events for COM hosts
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' While focus is still on this control or one of its children nothing is raised, so Leave
        ' and validation fire only after focus has left the control as a whole.
        If Me.ContainsFocus Then Return

        Me.OnLeave(e)

        ' Validation runs only when CausesValidation is set; Leave has already been raised either
        ' way.
        If Me.CausesValidation Then
            Dim validationArgs As New CancelEventArgs()
            Me.OnValidating(validationArgs)
            If validationArgs.Cancel Then
                ' A cancelled Validating pulls focus back to the child that was last active, and
                ' Validated is not raised. If there is no active child, focus stays where it went.
                If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub
#End Region

#Region "Fields"
    ''' <summary>
    ''' Number of row slots between ceiling and baseline. The draw methods clamp rowNumber so that
    ''' rowNumber plus the line count never exceeds this value.
    ''' </summary>
    Const MAX_LINES As Integer = 11

    ''' <summary>
    ''' Output of the most recent draw call. Each draw replaces it with a new ImageWidth ×
    ''' ImageHeight image, and SaveBitmap, PreviewBitmap and DisposeBitmap all read this field.
    ''' </summary>
    Private m_Bitmap As Bitmap
    ''' <summary>
    ''' Empty canvas built by CreateBlankBitmap and written by SaveBlankBitmapAs; none of the draw
    ''' methods touch it.
    ''' </summary>
    Private m_BlankBitmap As Bitmap
    Private m_drawMargins As Boolean = False
    ''' <summary>
    ''' Canvas size in pixels for every draw and for CreateBlankBitmap. Both values must be positive
    ''' first, because the Bitmap constructor rejects a zero or negative size with an
    ''' ArgumentException.
    ''' </summary>
    Private m_imageWidth As Integer
    Private m_imageHeight As Integer
    ''' <summary>
    ''' The FileExtension setter keeps this field and m_imageFormat in step. The 32-bit save paths
    ''' use m_imageFormat, while the 8-bit paths always write PNG.
    ''' </summary>
    Private m_fileExtension As String = ".png"
    Private m_imageFormat As ImageFormat = ImageFormat.Png
    ''' <summary>
    ''' 32 saves the ARGB image directly and 8 quantises it through FreeImage; any other value makes
    ''' SaveBitmap and SaveBlankBitmapAs write nothing. At 8, the draw methods also paint a magenta
    ''' background for the save to key out.
    ''' </summary>
    Private m_bitDepth As Integer = 32
    Private m_subtitleText As String = ""
    Private m_fontName As String = "Arial"
    Private m_fontSizePixels As Integer = 32
    Private m_fontColor As Color = Color.White
    ''' <summary>
    ''' Colour used between the karaoke marker characters. Only DrawBitmap applies it; the other two
    ''' draw methods render those markers as ordinary characters.
    ''' </summary>
    Private m_karaokeColor As Color = Color.Yellow
    Private m_fontBold As Boolean = False
    ''' <summary>
    ''' Strength passed to Bitmaps.BlurBitmap after any cropping. Zero or less skips the step, and
    ''' DrawBitmapRightToLeft never applies it.
    ''' </summary>
    Private m_imageSoftening As Single = 0.0F
    ''' <summary>
    ''' The quality fields hold raw enum values.
    ''' </summary>
    Private m_smoothingMode As Integer = SmoothingMode.HighQuality
    Private m_pixelOffsetMode As Integer = PixelOffsetMode.Half
    Private m_compositingQuality As Integer = CompositingQuality.HighQuality
    ''' <summary>
    ''' Only DrawBitmap's per-character drawing applies this value; the other two draw methods
    ''' always use HighQualityBicubic.
    ''' </summary>
    Private m_InterpolationMode As Integer = InterpolationMode.HighQualityBicubic
    ''' <summary>
    ''' Half the outline pen width. The pen is 2 × BorderSize wide and centred on the glyph edge, so
    ''' the outline reaches BorderSize pixels outside the glyph. Zero skips the outline pass, and
    ''' every shadow with it.
    ''' </summary>
    Private m_borderSize As Integer = 2
    ''' <summary>
    ''' Rounded to a count of blur passes, which run over the outline layer after all outlines are
    ''' drawn and before any glyph fill.
    ''' </summary>
    Private m_borderBlurDepth As Single = 0.0
    ''' <summary>
    ''' Holds a LineJoin value for outline corners.
    ''' </summary>
    Private m_borderShape As Integer = LineJoin.Round
    Private m_borderColor As Color = Color.Black
    ''' <summary>
    ''' Baseline and Ceiling are percentages of ImageHeight, measured from the bottom and from the
    ''' top. Example: height 576 with Baseline 10 and Ceiling 10 gives baselineY 518.4 and ceilingY
    ''' 57.6, and rows are placed between those two lines.
    ''' </summary>
    Private m_baseline As Single = 10
    Private m_ceiling As Single = 10
    ''' <summary>
    ''' Left and right margins are percentages of ImageWidth. With width 720 and 10 each,
    ''' left-aligned rows start at x 72 and right-aligned rows end at x 648.
    ''' </summary>
    Private m_marginLeft As Single = 10
    Private m_marginRight As Single = 10
    ''' <summary>
    ''' Unlike the other margins this value is in pixels. It is added to every row's x after
    ''' alignment, so it shifts all alignments alike.
    ''' </summary>
    Private m_marginCentre As Single = 0
    ''' <summary>
    ''' 0 is left, 1 right, 2 centre and 3 block, where every row starts at the x that centres the
    ''' widest row. Any other value sets no x, so each row reuses the previous row's position,
    ''' starting from 0.
    ''' </summary>
    Private m_alignment As Integer = 2
    ''' <summary>
    ''' Extra pixels added after every character, markers included; a line's measured width grows by
    ''' (characters − 1) × spacing.
    ''' </summary>
    Private m_spacing As Single = 0
    ''' <summary>
    ''' Pixels used in the row-position formulas and added to the crop height. Its effect on row
    ''' spacing has opposite signs in DrawBitmap and in the other two draw methods.
    ''' </summary>
    Private m_rowSpacing As Integer = 2
    ''' <summary>
    ''' Pixels added to every glyph's y offset: a positive value moves text down within its row, a
    ''' negative one moves it up.
    ''' </summary>
    Private m_ascentAdjust As Integer = 0
    ''' <summary>
    ''' Values above 128 fill a box behind each row. Below 132 the box hugs the text with padding,
    ''' and from 132 up it spans the full image width. Types 130 and 132 are drawn opaque; other
    ''' types use BoxOpacity.
    ''' </summary>
    Private m_boxType As Integer = 0
    Private m_boxPadLeft As Integer = 3
    Private m_boxPadRight As Integer = 3
    Private m_boxPadTop As Integer = 0
    Private m_boxPadBottom As Integer = 0
    ''' <summary>
    ''' Percentage mapped to box alpha as CInt(opacity × 255 / 100). Example: 50 gives 127.5, which
    ''' CInt rounds to the even 128, and 100 gives 255. Values above 100 exceed 255, and
    ''' Color.FromArgb then throws.
    ''' </summary>
    Private m_boxOpacity As Integer = 100
    ''' <summary>
    ''' Shadow offsets in pixels. The left-to-right methods draw a second outline at this offset
    ''' only when either value is positive, whereas DrawBitmapRightToLeft moves its single outline
    ''' by these values instead.
    ''' </summary>
    Private m_shadowX As Integer = 0
    Private m_shadowY As Integer = 0
    Private m_scaleTransformX As Single = 1.0F
    Private m_scaleTransformY As Single = 1.0F
    ''' <summary>
    ''' When set, the finished bitmap is cropped to the union of the row boxes plus a small height
    ''' allowance.
    ''' </summary>
    Private m_cropBitmap As Boolean = False
    ''' <summary>
    ''' Pixels added to every row's x. Any nonzero value also widens every row box to the full image
    ''' width.
    ''' </summary>
    Private m_xOffset3D As Integer
    Private m_RightToLeft As Boolean
    ''' <summary>
    ''' The bold and karaoke marker strings are compared with single characters of the text, so a
    ''' marker longer than one character never matches. An unset marker is Nothing, which VB
    ''' compares as an empty string, so it never matches either.
    ''' </summary>
    Private m_boldCharLeft As String
    Private m_boldCharRight As String
    Private m_isKaraokeSubtitle As Boolean
    Private m_karaokeCharLeft As String
    Private m_karaokeCharRight As String
#End Region

#Region "Public Properties"
    Public Property BitDepth() As Integer
        Get
            Return m_bitDepth
        End Get
        Set(ByVal value As Integer)
            m_bitDepth = value
        End Set
    End Property
    Public Property ImageWidth() As Integer
        Get
            Return m_imageWidth
        End Get
        Set(ByVal value As Integer)
            m_imageWidth = value
        End Set
    End Property
    Public Property ImageHeight() As Integer
        Get
            Return m_imageHeight
        End Get
        Set(ByVal value As Integer)
            m_imageHeight = value
        End Set
    End Property
    Public Property BoldCharLeft() As String
        Get
            Return m_boldCharLeft
        End Get
        Set(ByVal value As String)
            m_boldCharLeft = value
        End Set
    End Property
    Public Property BoldCharRight() As String
        Get
            Return m_boldCharRight
        End Get
        Set(ByVal value As String)
            m_boldCharRight = value
        End Set
    End Property
    Public Property KaraokeCharLeft() As String
        Get
            Return m_karaokeCharLeft
        End Get
        Set(ByVal value As String)
            m_karaokeCharLeft = value
        End Set
    End Property
    Public Property KaraokeCharRight() As String
        Get
            Return m_karaokeCharRight
        End Get
        Set(ByVal value As String)
            m_karaokeCharRight = value
        End Set
    End Property
    ''' <summary>
    ''' Only .png, .bmp and .tiff change the save format. Any other value is still stored and
    ''' returned but leaves the previous ImageFormat in place, so '.jpg' set after '.png' keeps
    ''' saving PNG data.
    ''' </summary>
    Public Property FileExtension() As String
        Get
            Return m_fileExtension
        End Get
        Set(ByVal value As String)
            m_fileExtension = value
            If value = ".png" Then
                m_imageFormat = ImageFormat.Png
            ElseIf value = ".bmp" Then
                m_imageFormat = ImageFormat.Bmp
            ElseIf value = ".tiff" Then
                m_imageFormat = ImageFormat.Tiff
            End If

        End Set
    End Property
    Public Property CroppedBitmap() As Boolean
        Get
            Return m_cropBitmap
        End Get
        Set(ByVal value As Boolean)
            m_cropBitmap = value
        End Set
    End Property
    ''' <summary>
    ''' Exchanges OLE colour integers converted by ActiveXControlHelpers. The draw methods start
    ''' every row's fill with this colour.
    ''' </summary>
    Public Property FontColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(m_fontColor)
        End Get
        Set(ByVal value As Integer)
            m_fontColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    Public Property KaraokeColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(m_karaokeColor)
        End Get
        Set(ByVal value As Integer)
            m_karaokeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property MyFontName() As String
        Get
            Return m_fontName
        End Get
        Set(ByVal value As String)
            m_fontName = value
        End Set
    End Property
    Public Property SubtitleText() As String
        Get
            Return m_subtitleText
        End Get
        Set(ByVal value As String)
            m_subtitleText = value
        End Set
    End Property
    Public Property Alignment() As Integer
        Get
            Return m_alignment
        End Get
        Set(ByVal value As Integer)
            m_alignment = value
        End Set
    End Property
    Public Property BorderSize() As Integer
        Get
            Return m_borderSize
        End Get
        Set(ByVal value As Integer)
            m_borderSize = value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as an Integer over a Single field, so a host can only pass whole values, and the
    ''' blur pass count equals the value set.
    ''' </summary>
    Public Property BorderBlurDepth() As Integer
        Get
            Return m_borderBlurDepth
        End Get
        Set(ByVal value As Integer)
            m_borderBlurDepth = value
        End Set
    End Property
    Public Property ImageSoften() As Single
        Get
            Return m_imageSoftening
        End Get
        Set(ByVal value As Single)
            m_imageSoftening = value
        End Set
    End Property
    ''' <summary>
    ''' The four properties ending in Text carry raw enum integers, which the draw methods assign
    ''' straight to the Graphics quality properties.
    ''' </summary>
    Public Property SmoothingModeText() As Integer
        Get
            Return m_smoothingMode
        End Get
        Set(ByVal value As Integer)
            m_smoothingMode = value
        End Set
    End Property
    Public Property InterpolationModeText() As Integer
        Get
            Return m_InterpolationMode
        End Get
        Set(ByVal value As Integer)
            m_InterpolationMode = value
        End Set

    End Property
    Public Property PixelOffsetModeText() As Integer
        Get
            Return m_pixelOffsetMode
        End Get
        Set(ByVal value As Integer)
            m_pixelOffsetMode = value
        End Set
    End Property
    Public Property CompositingQualityText() As Integer
        Get
            Return m_compositingQuality
        End Get
        Set(ByVal value As Integer)
            m_compositingQuality = value
        End Set
    End Property
    Public Property BoxType() As Integer
        Get
            Return m_boxType
        End Get
        Set(ByVal value As Integer)
            m_boxType = value
        End Set
    End Property
    Public Property Baseline() As Single
        Get
            Return m_baseline
        End Get
        Set(ByVal value As Single)
            m_baseline = value
        End Set
    End Property
    Public Property Ceiling() As Single
        Get
            Return m_ceiling
        End Get
        Set(ByVal value As Single)
            m_ceiling = value
        End Set
    End Property
    Public Property MarginLeft() As Single
        Get
            Return m_marginLeft
        End Get
        Set(ByVal value As Single)
            m_marginLeft = value
        End Set
    End Property
    Public Property MarginRight() As Single
        Get
            Return m_marginRight
        End Get
        Set(ByVal value As Single)
            m_marginRight = value
        End Set
    End Property
    Public Property MarginCentre() As Single
        Get
            Return m_marginCentre
        End Get
        Set(ByVal value As Single)
            m_marginCentre = value
        End Set
    End Property
    Public Property RowSpacing() As Integer
        Get
            Return m_rowSpacing
        End Get
        Set(ByVal value As Integer)
            m_rowSpacing = value
        End Set
    End Property
    Public Property AscentAdjust() As Integer
        Get
            Return m_ascentAdjust
        End Get
        Set(ByVal value As Integer)
            m_ascentAdjust = value
        End Set
    End Property
    Public Property BoxPadLeft() As Integer
        Get
            Return m_boxPadLeft
        End Get
        Set(ByVal value As Integer)
            m_boxPadLeft = value
        End Set
    End Property
    Public Property BoxPadRight() As Integer
        Get
            Return m_boxPadRight
        End Get
        Set(ByVal value As Integer)
            m_boxPadRight = value
        End Set
    End Property
    Public Property BoxPadTop() As Integer
        Get
            Return m_boxPadTop
        End Get
        Set(ByVal value As Integer)
            m_boxPadTop = value
        End Set
    End Property
    Public Property BoxPadBottom() As Integer
        Get
            Return m_boxPadBottom
        End Get
        Set(ByVal value As Integer)
            m_boxPadBottom = value
        End Set
    End Property
    Public Property ShadowX() As Integer
        Get
            Return m_shadowX
        End Get
        Set(ByVal value As Integer)
            m_shadowX = value
        End Set
    End Property
    Public Property ShadowY() As Integer
        Get
            Return m_shadowY
        End Get
        Set(ByVal value As Integer)
            m_shadowY = value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return m_fontSizePixels
        End Get
        Set(ByVal value As Integer)
            m_fontSizePixels = value
        End Set
    End Property
    Public Property FontBold() As Boolean
        Get
            Return m_fontBold
        End Get
        Set(ByVal value As Boolean)
            m_fontBold = value
        End Set
    End Property
    Public Property BorderShape() As Integer
        Get
            Return m_borderShape
        End Get
        Set(ByVal value As Integer)
            m_borderShape = value
        End Set
    End Property
    ''' <summary>
    ''' Takes a plain ARGB integer, not an OLE colour like FontColor. Its alpha is ignored when
    ''' drawing, because the draw methods rebuild the colour with a fixed alpha: 254 in DrawBitmap
    ''' and 245 in the other two.
    ''' </summary>
    Public Property BorderColor() As Integer
        Get
            Return m_borderColor.ToArgb()
        End Get
        Set(ByVal value As Integer)
            m_borderColor = System.Drawing.Color.FromArgb(value)
        End Set
    End Property
    Public Property BoxOpacity() As Integer
        Get
            Return m_boxOpacity
        End Get
        Set(ByVal value As Integer)
            m_boxOpacity = value
        End Set
    End Property
    Public Property CharacterSpacing() As Single
        Get
            Return m_spacing
        End Get
        Set(ByVal value As Single)
            m_spacing = value
        End Set
    End Property

    Public Property ScaleTransformX() As Single
        Get
            Return m_scaleTransformX
        End Get
        Set(ByVal value As Single)
            m_scaleTransformX = value
        End Set
    End Property
    Public Property ScaleTransformY() As Single
        Get
            Return m_scaleTransformY
        End Get
        Set(ByVal value As Single)
            m_scaleTransformY = value
        End Set
    End Property
    Public Property xOffset3D() As Integer
        Get
            Return m_xOffset3D
        End Get
        Set(ByVal value As Integer)
            m_xOffset3D = value
        End Set
    End Property
    ''' <summary>
    ''' Integer form of the preview PictureBox's SizeMode, cast on assignment.
    ''' </summary>
    Public Property PreviewSizeMode() As Integer
        Get
            Return pbPreview.SizeMode
        End Get
        Set(ByVal value As Integer)
            pbPreview.SizeMode = value
        End Set
    End Property
    Public Property PictureBoxWidth() As Integer
        Get
            Return pbPreview.Width
        End Get
        Set(ByVal value As Integer)
            pbPreview.Width = value
        End Set
    End Property
    Public Property PictureBoxHeight() As Integer
        Get
            Return pbPreview.Height
        End Get
        Set(ByVal value As Integer)
            pbPreview.Height = value
        End Set
    End Property
    Public Property isRightToLeft() As Boolean
        Get
            Return m_RightToLeft
        End Get
        Set(ByVal value As Boolean)
            m_RightToLeft = value
        End Set
    End Property
    Public Property CanAutoScroll() As Boolean
        Get
            Return Me.AutoScroll
        End Get
        Set(ByVal value As Boolean)
            Me.AutoScroll = value
        End Set
    End Property
    Public Property DrawMargins() As Boolean
        Get
            Return m_drawMargins
        End Get
        Set(ByVal value As Boolean)
            m_drawMargins = value
        End Set
    End Property
    Public Property KaraokeSubtitle() As Boolean
        Get
            Return m_isKaraokeSubtitle
        End Get
        Set(ByVal value As Boolean)
            m_isKaraokeSubtitle = value
        End Set
    End Property


#End Region

#Region "Events"
    ''' <summary>
    ''' BitmapDrawn is raised at the end of every draw method, and BitmapSaved after every save that
    ''' actually writes a file.
    ''' </summary>
    Public Event BitmapDrawn()
    Public Event BitmapSaved()
#End Region

    ''' <summary>
    ''' Converts a per-row alignment digit to Alignment's numbering: 1 → 0 (left), 2 → 2 (centre), 3
    ''' → 1 (right). Any other digit, including 0, gives centre. Example: an AlignmentString
    ''' starting with '3' right-aligns row 0.
    ''' </summary>
    Private Function SpotAlignToNetAlign(ByVal spotAlign As Integer) As Integer
        Select Case spotAlign
            Case 1
                Return 0
            Case 2
                Return 2
            Case 3
                Return 1
            Case Else
                Return 2
        End Select
    End Function


    ''' <summary>
    ''' Saves Bitmap
    ''' </summary>
    ''' <param name="bitmapName">Name of Produced Bitmap</param>
    Public Sub SaveBitmap(ByVal bitmapName As String)
        ' With no drawn bitmap there is nothing to save, and BitmapSaved is not raised.
        If (m_Bitmap Is Nothing) Then Exit Sub
        ' At 32 bits the image goes straight to GDI+ in the format chosen by FileExtension.
        If (m_bitDepth = 32) Then
            m_Bitmap.Save(bitmapName, m_imageFormat)
            RaiseEvent BitmapSaved()
        ElseIf (m_bitDepth = 8) Then
            Dim trans As Byte()
            Dim freeBitmap As FIBITMAP
            ' The 8-bit path builds a FreeImage image from the bitmap and reduces it to an 8-bit
            ' palette with Wu quantisation. The magenta canvas and the text edges drawn over it
            ' become palette entries.
            freeBitmap = FreeImage.CreateFromBitmap(m_Bitmap)
            freeBitmap = FreeImage.ConvertColorDepth(freeBitmap, FREE_IMAGE_COLOR_DEPTH.FICD_08_BPP, FREE_IMAGE_QUANTIZE.FIQ_WUQUANT, True)
            Dim p As Palette = FreeImage.GetPaletteEx(freeBitmap)
            Dim i As Integer
            Dim colour As RGBQUAD
            ' Magenta background becomes the transparent index
            For i = 0 To p.Count - 1
                ' RGBQUAD is a structure, so colour is a copy; edits below reach the palette only
                ' when stored back through p(i).
                colour = p(i)
                If (colour.rgbBlue = 255 AndAlso colour.rgbGreen = 0 AndAlso colour.rgbRed = 255) Then
                    ' Only the first pure magenta entry (255, 0, 255) becomes the transparent
                    ' index. Any later duplicates still get alpha 0 from the second loop, because
                    ' pure magenta matches its first rule.
                    FreeImageAPI.FreeImage.SetTransparentIndex(freeBitmap, i)
                    Exit For
                End If
            Next
            trans = FreeImage.GetTransparencyTableEx(freeBitmap)
            For i = 0 To p.Count - 1
                colour = p(i)
                ' Entries whose red equals blue and whose green is under two thirds of blue are
                ' treated as magenta blends: alpha becomes 255 minus their red/blue level and the
                ' colour turns black. Example: (R 200, G 50, B 200) gives alpha 55 and black, and
                ' pure magenta gives alpha 0.
                If (colour.rgbBlue = colour.rgbRed) AndAlso ((colour.rgbGreen * 1.5) < colour.rgbBlue) Then
                    trans(i) = 255 - ((CInt(colour.rgbBlue) + colour.rgbRed) / 2)
                    colour.rgbBlue = 0
                    colour.rgbRed = 0
                    colour.rgbGreen = 0
                    p(i) = colour
                ElseIf (colour.rgbBlue = colour.rgbRed) AndAlso (colour.rgbGreen < colour.rgbBlue) Then
                    colour.rgbBlue = colour.rgbGreen
                    colour.rgbRed = colour.rgbBlue
                    p(i) = colour
                End If
            Next
            ' The edited alpha table is written back before saving. The file is always PNG
            ' whatever FileExtension says, and Unload releases FreeImage's native image.
            FreeImage.SetTransparencyTable(freeBitmap, trans)
            FreeImage.SaveEx(freeBitmap, bitmapName, FREE_IMAGE_FORMAT.FIF_PNG)
            FreeImage.Unload(freeBitmap)
            RaiseEvent BitmapSaved()
        End If
    End Sub


    ''' <summary>
    ''' param must hold a Bitmap at index 0 and a string at index 1. The bitmap is saved to that file
    ''' in FileExtension's format and disposed, so the caller must not use it afterwards.
    ''' </summary>
    Public Sub SaveTheBitmap(ByVal param As Object)
        Dim fileName As String
        Dim bm As Bitmap
        bm = param(0)
        fileName = param(1)
        ' Saves in the format chosen by FileExtension regardless of BitDepth, because there is no
        ' 8-bit branch here; m_Bitmap is not involved.
        bm.Save(fileName, m_imageFormat)
        bm.Dispose()
        RaiseEvent BitmapSaved()
    End Sub

    ''' <summary>
    ''' Same pipeline as SaveBitmap, applied to the canvas from CreateBlankBitmap, with a different
    ''' palette rule below.
    ''' </summary>
    Public Sub SaveBlankBitmapAs(ByVal bitmapName As String)
        If (m_BlankBitmap Is Nothing) Then Exit Sub

        If (m_bitDepth = 32) Then
            m_BlankBitmap.Save(bitmapName, m_imageFormat)
            RaiseEvent BitmapSaved()
        ElseIf (m_bitDepth = 8) Then
            Dim trans As Byte()
            Dim freeBitmap As FIBITMAP
            freeBitmap = FreeImage.CreateFromBitmap(m_BlankBitmap)
            freeBitmap = FreeImage.ConvertColorDepth(freeBitmap, FREE_IMAGE_COLOR_DEPTH.FICD_08_BPP, FREE_IMAGE_QUANTIZE.FIQ_WUQUANT, True)

            Dim p As Palette = FreeImage.GetPaletteEx(freeBitmap)

            Dim i As Integer
            Dim colour As RGBQUAD

            For i = 0 To p.Count - 1
                colour = p(i)
                If (colour.rgbBlue = 255 AndAlso colour.rgbGreen = 0 AndAlso colour.rgbRed = 255) Then
                    FreeImageAPI.FreeImage.SetTransparentIndex(freeBitmap, i)
                    Exit For
                End If
            Next

            trans = FreeImage.GetTransparencyTableEx(freeBitmap)
            For i = 0 To p.Count - 1
                colour = p(i)
                ' Any entry with no green and some red and blue gets alpha 255 minus the average
                ' of red and blue, then loses its red and blue, which leaves black. Red and blue
                ' need not match here. Example: (R 200, G 0, B 100) gives alpha 105 and black.
                If (colour.rgbBlue > 0 AndAlso colour.rgbGreen = 0 AndAlso colour.rgbRed > 0) Then
                    trans(i) = 255 - ((CInt(colour.rgbBlue) + colour.rgbRed) / 2)
                    colour.rgbBlue = 0
                    colour.rgbRed = 0
                    p(i) = colour
                End If
            Next
            FreeImage.SetTransparencyTable(freeBitmap, trans)
            FreeImage.SaveEx(freeBitmap, bitmapName, FREE_IMAGE_FORMAT.FIF_PNG)
            FreeImage.Unload(freeBitmap)
            RaiseEvent BitmapSaved()
        End If
    End Sub

    ''' <summary>
    ''' param must hold a Bitmap at index 0 and a string at index 1. The bitmap is saved to that file
    ''' in FileExtension's format and disposed, so the caller must not use it afterwards.
    ''' </summary>
    Public Sub SaveBlankBitmap(ByVal param As Object)
        ' Identical to SaveTheBitmap: it saves and disposes the bitmap passed in, not
        ' m_BlankBitmap.
        Dim fileName As String
        Dim bm As Bitmap
        bm = param(0)
        fileName = param(1)
        bm.Save(fileName, m_imageFormat)
        bm.Dispose()
        RaiseEvent BitmapSaved()
    End Sub

    Public Function FontStyleExists(ByVal fontFamilyName As String, ByVal fontStyle As FontStyle) As Boolean
        ' This code overcomes a bug in GDI+ that ignores missing fonts and fakes their appearance:
        Try
            ' Constructing the family throws ArgumentException when no installed family has that
            ' name, which is reported as False. The Using block releases the family once the style
            ' check is done.
            Using fontFamily As New FontFamily(fontFamilyName)
                Return fontFamily.IsStyleAvailable(fontStyle)
            End Using
        Catch ex As ArgumentException
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Main renderer with inline markup. ColorString is read for every row, so it needs at least as
    ''' many characters as there are lines, and the 11-character default covers 11 lines. IsItalic
    ''' adds italic to every character, and rowNumber lifts the whole block by whole slots. The
    ''' ByRef results are the text bounds in canvas coordinates and the final bitmap size.
    ''' </summary>
    Public Sub DrawBitmap(Optional ByRef xPos As Integer = Nothing, _
                          Optional ByRef yPos As Integer = Nothing, _
                          Optional ByRef outputWidth As Integer = Nothing, _
                          Optional ByRef outputHeight As Integer = Nothing, _
                          Optional ByVal IsItalic As Boolean = False, _
                          Optional ByVal rowNumber As Integer = 0, _
                          Optional ByVal ColorString As String = "00000000000", _
                          Optional ByVal AlignmentString As String = "00000000000")
        Dim baselineY As Single
        Dim ceilingY As Single
        Dim imgWidth As Integer
        Dim imgHeight As Integer
        Dim leftMarginX As Single
        Dim rightMarginX As Single
        Dim brushBorder As System.Drawing.SolidBrush
        Dim brushBox As System.Drawing.SolidBrush
        Dim fontDescent As Single
        Dim fontEm As Single
        Dim fontAscent As Single
        Dim lineSpacing As Single
        Dim leading As Single
        Dim TextBounds As Rectangle
        Dim currentFont As Font = Nothing
        Dim italicFont As Font = Nothing
        Dim boldFont As Font = Nothing
        Dim baseFont As Font = Nothing
        Dim underlineFont As Font
        Dim rectBox As Rectangle
        Dim rectVector() As Rectangle
        Dim c, r As Integer
        Dim textSize As SizeF
        Dim isHalfBold As Boolean
        Dim boolIsItalic As Boolean
        Dim boolIsUnderline As Boolean
        Dim boolKaraoke As Boolean
        Dim curPos As Single
        Dim outputGraphic As Graphics
        Dim rectBorderMargin As Rectangle
        Dim curPosX As Integer
        Dim blockPosX As Integer
        Dim curLogicalWidth As Integer
        Dim rowTop, glyphYOffset As Single
        Dim glyphY As Integer
        Dim charFormat As StringFormat
        Dim imageText As String
        Dim fillText As String
        Dim blurMatrix As Bitmaps.Matrix
        Dim borderAlpha As Integer = 254

        imgWidth = m_imageWidth
        imgHeight = m_imageHeight
        ' Kept as Single here, so fractional positions survive; the other two draw methods store
        ' the same values in Integers and round them. Example: Baseline 10 on height 576 gives
        ' 518.4 here and 518 there.
        baselineY = imgHeight * (100 - m_baseline) / 100
        ceilingY = imgHeight * m_ceiling / 100
        leftMarginX = m_imageWidth * m_marginLeft / 100
        rightMarginX = m_imageWidth * m_marginRight / 100

        Dim charStyle As FontStyle
        If m_fontBold Then
            charStyle = FontStyle.Bold
        Else
            charStyle = FontStyle.Regular
        End If

        ' Only use the styles the font really provides
        Dim regularExists As Boolean = FontStyleExists(m_fontName, FontStyle.Regular)
        Dim italicExists As Boolean = FontStyleExists(m_fontName, FontStyle.Italic)
        Dim underlineExists As Boolean = FontStyleExists(m_fontName, FontStyle.Underline)
        Dim boldExists As Boolean = FontStyleExists(m_fontName, FontStyle.Bold)

        'Set fonts according to the setting
        If charStyle = FontStyle.Regular And regularExists Then
            currentFont = New Font(m_fontName, FontSize, charStyle, GraphicsUnit.Pixel)
            baseFont = currentFont
            charStyle = FontStyle.Regular
        ElseIf boldExists Then
            currentFont = New Font(m_fontName, FontSize, FontStyle.Bold, GraphicsUnit.Pixel)
            baseFont = currentFont
            charStyle = FontStyle.Bold
        Else
            currentFont = New Font(m_fontName, FontSize, FontStyle.Regular, GraphicsUnit.Pixel)
            baseFont = currentFont
            charStyle = FontStyle.Regular
        End If
        ' A missing italic or bold face falls back to the base font object itself, so markup can
        ' still switch fonts. italicFont, boldFont and baseFont may then be one and the same
        ' instance.
        If italicExists Then
            italicFont = New Font(m_fontName, FontSize, FontStyle.Italic, GraphicsUnit.Pixel)
        Else
            italicFont = baseFont
        End If
        If boldExists Then
            boldFont = New Font(m_fontName, FontSize, FontStyle.Bold, GraphicsUnit.Pixel)
        Else
            boldFont = baseFont
        End If
        ' Created only when the family reports an underline style; otherwise underlineFont stays
        ' Nothing, which the cleanup checks for.
        If underlineExists Then
            underlineFont = New Font(m_fontName, FontSize, FontStyle.Underline, GraphicsUnit.Pixel)
        End If

        ' A single brush serves all glyph fills. Its colour is reset at the start of every row and
        ' changed by the colour digits and markers.
        Dim fontBrush As New SolidBrush(m_fontColor)
        ' The border colour's own alpha is replaced by a fixed 254.
        brushBorder = New System.Drawing.SolidBrush(Color.FromArgb(borderAlpha, m_borderColor))
        ' Box alpha follows BoxOpacity, except for box types 130 and 132, which are forced fully
        ' opaque.
        brushBox = New System.Drawing.SolidBrush(Color.FromArgb(CInt((m_boxOpacity * 255 / 100)), Color.Black))
        If m_boxType = 130 Or m_boxType = 132 Then brushBox.Color = Color.FromArgb(255, Color.Black)

        m_Bitmap = New Bitmap(imgWidth, imgHeight, PixelFormat.Format32bppArgb)

        outputGraphic = Graphics.FromImage(m_Bitmap)

        ' Design units are scaled by font.Size read as points. Example: FontSize 32 at DpiY 96
        ' gives fontEm = 96 × 32 / 72 = 42.67.
        fontEm = GetPixelsFromDesignUnits(currentFont.FontFamily.GetEmHeight(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontAscent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellAscent(currentFont.Style), currentFont, outputGraphic.DpiY)
        lineSpacing = GetPixelsFromDesignUnits(currentFont.FontFamily.GetLineSpacing(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontDescent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellDescent(currentFont.Style), currentFont, outputGraphic.DpiY)
        ' Leading is the part of the family's line spacing not used by ascent plus descent; it
        ' feeds the glyph y offset below.
        leading = lineSpacing - (fontAscent + fontDescent)
        '=============================================================
        outputGraphic.Clear(Color.Transparent)


        ' At 8 bits the whole canvas is painted magenta, so text edges are anti-aliased against a
        ' known colour that SaveBitmap later turns into transparency.
        If m_bitDepth = 8 Then
            Dim brushMagenta As SolidBrush = New SolidBrush(Color.Magenta)
            outputGraphic.FillRectangle(brushMagenta, New Rectangle(0, 0, imgWidth, imgHeight))
            brushMagenta.Dispose()
        End If

        ' These assignments convert the stored integers to the Graphics enums without checking
        ' them.
        outputGraphic.SmoothingMode = m_smoothingMode
        outputGraphic.PixelOffsetMode = m_pixelOffsetMode
        ' Bilinear interpolation lasts only until the first character is drawn; the per-character
        ' loops switch to the InterpolationModeText value.
        outputGraphic.InterpolationMode = InterpolationMode.HighQualityBilinear
        outputGraphic.CompositingQuality = m_compositingQuality

        Dim lines() As String

        ' Lines are split on CR LF only, so a lone line feed stays inside its line. Empty text
        ' still yields one empty line, so there is always at least one row.
        lines = Split(m_subtitleText, vbNewLine)

        ReDim rectVector(lines.Length - 1)
        curLogicalWidth = 0
        blockPosX = 0
        ' Block alignment: centre the widest line, all lines start at the same x
        If m_alignment = 3 Then
            For c = 0 To lines.Length - 1
                Dim lineChars() As Char
                lineChars = lines(c).ToCharArray()
                ' Block width is measured with GetStringSizeF, which counts every marker other
                ' than '<' and '>' as an ordinary character and keeps braces in the text.
                textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)

                textSize.Width += (lineChars.Length * m_spacing) - m_spacing

                If (textSize.Width > curLogicalWidth) Then
                    curLogicalWidth = textSize.Width
                    ' blockPosX centres the widest row. Example: widths 300 and 400 on a 720
                    ' canvas give blockPosX 160, and every row then starts there.
                    blockPosX = CInt((imgWidth - curLogicalWidth) / 2)
                End If
            Next
        End If

        ' For subtitles of more than 8 lines, the first and last empty lines split the rows into a
        ' top group and a bottom group.
        Dim firstEmptyLine As Integer = StringArrayFirstEmptyLine(lines)
        Dim lastEmptyLine As Integer = StringArrayLastEmptyLine(lines)
        boolKaraoke = False
        textSize = System.Drawing.Size.Empty
        Dim userAlignment As Integer = m_alignment

        ' Pass 1: borders, shadows and boxes
        For r = 0 To lines.Length - 1
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            ' Braces are dropped only for measuring. The spacing term on the next line still
            ' counts them, and the drawing loop draws them as characters.
            If lines(r).Contains("{") Or lines(r).Contains("}") Then
                textSize = Me.GetStringSizeF(lines(r).Replace("{", "").Replace("}", "").ToCharArray(), outputGraphic, currentFont, italicFont, baseFont)

            Else
                textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)
            End If

            textSize.Width += (lineChars.Length * m_spacing) - m_spacing
            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer


            ' When rowNumber plus the line count passes 10, rowNumber becomes 11 minus the line
            ' count and row 0 is pinned to the ceiling. Example: 3 lines at rowNumber 9 give
            ' rowNumber 8. The clamp changes the parameter itself, so it holds for the later rows
            ' and for pass 2.
            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If

            ' Free slots are the slots not taken by lines, with a minimum of 1 so the division
            ' below never uses zero or a negative count. Example: 2 lines leave 9, while 12 lines
            ' give −1, which is raised to 1.
            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            ' Step in pixels per unit of rowNumber. Example: baselineY 518.4, ceilingY 57.6, two
            ' lines, fontEm 42.67, RowSpacing 2 gives (460.8 - 83.33) / 9 = 41.94. Stored in an
            ' Integer, that becomes 42.
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)

            ' Rows before the first empty line stack down from the ceiling. Rows after the last
            ' empty line, or all rows when no line is empty, stack up from the baseline. Rows from
            ' the first to the last empty line match neither test and keep the previous row's
            ' rowTop.
            If lines.Length > 8 Then
                If firstEmptyLine = -1 Or (lastEmptyLine > -1 And r > lastEmptyLine) Then
                    ' Here RowSpacing is added once as a constant shift, not once per remaining
                    ' row as in the shorter layout.
                    rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight + m_rowSpacing
                ElseIf r < firstEmptyLine Then
                    ' Each row in the top group sits one em below the previous one, and every row
                    ' after the first also gets a single RowSpacing added. Example: ceilingY 57.6,
                    ' em 42.67 and RowSpacing 2 put row 2 at 57.6 + 85.33 + 2 = 144.93.
                    rowTop = ceilingY + (fontEm * r) + IIf(Not (r = 0), m_rowSpacing, 0)
                End If

            Else
                ' Rows stack up from the baseline, and each rowNumber unit lifts them by
                ' slotHeight. Example (2 lines, rowNumber 0, RowSpacing 2, em 42.67, baselineY
                ' 518.4): row 0 at 435.07, row 1 at 475.73. Here the spacing term is added, which
                ' moves each row down by RowSpacing for every row below it.
                rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight + m_rowSpacing * ((lines.Length - 1) - r)

            End If

            ' Only row 0 is pinned. The other rows keep their computed positions, which the
            ' ceiling clamp below can still push down to ceilingY.
            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            ' No row may start above the ceiling; a row that would start higher is drawn at
            ' ceilingY and can overlap the row below it.
            If rowTop < ceilingY Then rowTop = ceilingY
            ' end of calculations

            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            ' The glyph origin is shifted down by em minus font height plus leading and
            ' AscentAdjust, and up by BorderSize so the outline stays inside the row. currentFont
            ' here is whatever the markup of the previous row left selected.
            glyphY = rowTop + glyphYOffset

            ' AlignmentString holds one digit per row: 1 left, 2 centre, 3 right. The all-zero
            ' default keeps Alignment. Any other string must have at least as many characters as
            ' lines, and digits only, or Substring or CInt throws. Alignment is set back at the
            ' end of the call.
            If AlignmentString <> "00000000000" Then
                m_alignment = SpotAlignToNetAlign(CInt(AlignmentString.Substring(r, 1)))
            End If

            ' Example with width 720, 10 % margins and a 300-pixel row: left starts at 72, centre
            ' at 210, right at 720 − 72 − 300 = 348, and block at blockPosX.
            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            ' Both offsets apply after alignment, so they move left, centre, right and block rows
            ' alike.
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            ' The cyan margin rectangle is drawn once per row at the same place. Because this
            ' happens in pass 1, the glyph fills land on top of it.
            If (m_drawMargins) Then
                rectBorderMargin = New Rectangle()
                rectBorderMargin.X = leftMarginX
                rectBorderMargin.Y = ceilingY
                rectBorderMargin.Width = imgWidth - (leftMarginX + rightMarginX)
                rectBorderMargin.Height = baselineY - ceilingY
                outputGraphic.DrawRectangle(New Pen(Color.Cyan, 1), rectBorderMargin)

            End If

            ' A text-hugging box is widened on both sides by its padding and by BorderSize.
            ' Example: curPosX 210, pads of 3, BorderSize 2 and a 300-pixel row give X 205 and
            ' width 310, and the height is the em rounded to 43 plus top and bottom padding.
            rectBox = New Rectangle()
            If (m_boxType < 132) Then
                rectBox.X = curPosX - m_boxPadLeft - m_borderSize
                ' In this method the box is lowered by half of glyphYOffset.
                ' DrawBitmapBorderAndShadow and DrawBitmapRightToLeft use rowTop alone.
                rectBox.Y = CInt(rowTop) - m_boxPadTop + glyphYOffset / 2
                rectBox.Width = CInt(textSize.Width) + m_boxPadLeft + m_boxPadRight + (m_borderSize * 2)
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom

            ElseIf (m_boxType > 131) Then

                rectBox.X = 0
                rectBox.Y = CInt(rowTop) - m_boxPadTop + glyphYOffset / 2
                rectBox.Width = imgWidth
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom
            End If
            ' Any 3D offset turns every box into a full-width band.
            If (m_xOffset3D <> 0) Then
                rectBox.X = 0
                rectBox.Width = imgWidth
            End If


            ' A box needs BoxType above 128 and a row that still has width once the spacing term
            ' is taken off, so an empty line never gets a box.
            If (m_boxType > 128) And Not m_borderBlurDepth AndAlso _
             (textSize.Width - ((lineChars.Length * m_spacing) - m_spacing)) > 0 Then
                outputGraphic.FillRectangle(brushBox, rectBox)
            End If


            ' Every row's box is recorded, whether it was filled or not; the blur start, the final
            ' bounds and the crop are all computed from these rectangles.
            rectVector(r) = rectBox

            ' The italic, bold and underline flags restart on every row, and curPos restarts the
            ' per-character walk at the row's x.
            boolIsItalic = False
            isHalfBold = False
            boolIsUnderline = False
            imageText = ""
            curPos = 0

            ' With BorderSize 0 the whole outline walk is skipped for the row, shadows included.
            If (m_borderSize > 0) Then
                Dim charStartPos As Integer


                For charStartPos = 0 To lines(r).Length - 1
                    ' Markers are tested in this order, so a bold or karaoke marker set to '<' or
                    ' '>' acts as the italic toggle instead. '<' and '>' draw as one space,
                    ' keeping the gap they were measured with, while bold, karaoke and colour
                    ' markers draw nothing.
                    If (lineChars(charStartPos) = "<") Then
                        boolIsItalic = True
                        imageText = " "
                        currentFont = italicFont
                        If (italicExists) Then
                            charStyle = FontStyle.Italic
                        End If
                    ElseIf (lineChars(charStartPos) = ">") Then
                        boolIsItalic = False
                        imageText = " "
                        currentFont = baseFont
                        If (regularExists) Then
                            charStyle = FontStyle.Regular
                        End If
                    ElseIf (lineChars(charStartPos) = m_boldCharLeft) Then
                        isHalfBold = True
                        imageText = ""
                        currentFont = boldFont
                        If (boldExists) Then
                            charStyle = FontStyle.Bold
                        End If
                    ElseIf (lineChars(charStartPos) = m_boldCharRight) Then
                        isHalfBold = False
                        imageText = ""
                        currentFont = baseFont
                        If (regularExists) Then
                            charStyle = FontStyle.Regular
                        End If
                    ElseIf (lineChars(charStartPos) = m_karaokeCharLeft) Then
                        fontBrush.Color = m_karaokeColor
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = m_karaokeCharRight) Then
                        fontBrush.Color = m_fontColor
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(1)) Then
                        ' Colour control characters 1 to 7 matter only for the fill; in the
                        ' outline pass they draw nothing.
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(2)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(3)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(4)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(5)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(6)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(7)) Then
                        imageText = ""
                    Else
                        ' Single text point
                        imageText = lineChars(charStartPos)
                    End If

                    ' The style is resolved from the flags: bold, italic or both when the family
                    ' has those faces, otherwise the base font's style. IsItalic, underline and
                    ' bold are then ORed in. Example: inside a bold span with no italic the result
                    ' is Bold.
                    If (isHalfBold) And Not (boolIsItalic) Then
                        If (boldExists) Then
                            charStyle = FontStyle.Bold
                        End If
                    ElseIf (boolIsItalic) And Not (isHalfBold) Then
                        If (italicExists) Then
                            charStyle = FontStyle.Italic
                        End If
                    ElseIf (boolIsItalic) And (isHalfBold) Then
                        If (italicExists) And (boldExists) Then
                            charStyle = FontStyle.Bold Or FontStyle.Italic
                        End If
                    ElseIf (regularExists) Then
                        charStyle = baseFont.Style
                    End If
                    If IsItalic Then
                        charStyle = charStyle Or FontStyle.Italic
                    End If
                    If boolIsUnderline Then
                        charStyle = charStyle Or FontStyle.Underline
                    End If
                    ' Bold is ORed in whenever a bold span is open, whether or not the family has
                    ' a bold face.
                    If isHalfBold Then
                        charStyle = charStyle Or FontStyle.Bold
                    End If

                    ' create a string format
                    charFormat = System.Drawing.StringFormat.GenericTypographic
                    charFormat.FormatFlags = System.Drawing.StringFormatFlags.FitBlackBox
                    charFormat.Alignment = StringAlignment.Near
                    Dim outlinePath As New GraphicsPath
                    ' AddString takes FontSize as the em size, matching the pixel-sized fonts. The
                    ' origin is converted to a Point, so each glyph starts on a whole pixel while
                    ' curPos keeps its fraction.
                    outlinePath.AddString(imageText, _
                           currentFont.FontFamily, _
                           charStyle, _
                           FontSize, _
                           New Point(curPosX + curPos, glyphY), _
                           charFormat)

                    ' Stroking the path with a pen twice BorderSize wide draws the outline, and
                    ' the LineJoin taken from BorderShape decides how its corners look.
                    Dim outlinePen As New Pen(brushBorder, m_borderSize * 2)
                    outlinePen.LineJoin = m_borderShape
                    outputGraphic.SmoothingMode = m_smoothingMode
                    outputGraphic.PixelOffsetMode = m_pixelOffsetMode
                    outputGraphic.InterpolationMode = m_InterpolationMode
                    outputGraphic.CompositingQuality = m_compositingQuality
                    outputGraphic.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

                    outputGraphic.DrawPath(outlinePen, outlinePath)
                    ' The shadow is the same outline redrawn at the ShadowX/ShadowY offset in the
                    ' border colour; no glyph fill is added for it. Example: offsets of 3 and 3
                    ' add a copy 3 pixels right and 3 down.
                    If (ShadowX > 0) Or (ShadowY > 0) Then
                        outlinePath.Reset()
                        outlinePath.AddString(imageText, _
                               currentFont.FontFamily, _
                               charStyle, _
                               FontSize, _
                               New Point(curPosX + curPos + ShadowX, glyphY + ShadowY), _
                               charFormat)


                        outputGraphic.DrawPath(outlinePen, outlinePath)
                    End If
                    outlinePen.Dispose()
                    outlinePath.Dispose()

                    ' Determine horizontal size of char string, add to horiz offset
                    textSize = MeasureString(imageText, outputGraphic, currentFont)
                    ' The advance is the glyph's own measured width plus CharacterSpacing, so
                    ' markers, which measure as empty, still add one spacing. Example: a glyph
                    ' 14.2 wide with spacing 1 moves curPos by 15.2.
                    curPos += textSize.Width + m_spacing
                Next

                curPos = 0.0

            End If

        Next

        ' The blur runs after every outline and before any fill, so only borders and shadows are
        ' softened. The pass count is BorderBlurDepth rounded, each pass is given row 0's box y,
        ' and SetAlphaLevels3 then receives the border colour and alpha.
        If m_borderBlurDepth > 0 Then

            blurMatrix.SetHigh()
            For blurPass As Integer = 1 To CInt(Math.Round(m_borderBlurDepth))
                m_Bitmap = Bitmaps.BlurBitmapSrc32(m_Bitmap, blurMatrix, 0, rectVector(0).Y, 0, 0)
            Next
            m_Bitmap = Bitmaps.SetAlphaLevels3(m_Bitmap, m_borderColor, borderAlpha)
        End If

        ' Pass 2: the characters themselves
        For r = 0 To lines.Length - 1
            ' Pass 2 repeats pass 1's measurement and row geometry step for step so the fills land
            ' inside the outlines; a layout change in one loop has to be copied to the other.
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            If lines(r).Contains("{") Or lines(r).Contains("}") Then
                textSize = Me.GetStringSizeF(lines(r).Replace("{", "").Replace("}", "").ToCharArray(), outputGraphic, currentFont, italicFont, baseFont)

            Else
                textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)
            End If

            textSize.Width += (lineChars.Length * m_spacing) - m_spacing
            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer


            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If

            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)

            If lines.Length > 8 Then
                If firstEmptyLine = -1 Or (lastEmptyLine > -1 And r > lastEmptyLine) Then
                    rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight + m_rowSpacing
                ElseIf r < firstEmptyLine Then
                    rowTop = ceilingY + (fontEm * r) + IIf(Not (r = 0), m_rowSpacing, 0)
                End If

            Else
                rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight + m_rowSpacing * ((lines.Length - 1) - r)

            End If

            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            If rowTop < ceilingY Then rowTop = ceilingY
            ' end of calculations

            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            glyphY = rowTop + glyphYOffset

            If AlignmentString <> "00000000000" Then
                m_alignment = SpotAlignToNetAlign(CInt(AlignmentString.Substring(r, 1)))
            End If

            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            boolIsItalic = False
            isHalfBold = False
            boolIsUnderline = False
            fillText = ""
            curPos = 0

            ' Vertical color change
            fontBrush.Color = m_fontColor
            ' The row's colour digit: 0 and 7 keep FontColor, and 1 to 6 pick red, green, yellow,
            ' blue, magenta and cyan. Any other digit leaves FontColor. Example: a ColorString
            ' beginning '01' draws row 1 red.
            Select Case (ColorString.Substring(r, 1))
                Case "0", "7" : fontBrush.Color = m_fontColor
                Case "1" : fontBrush.Color = Color.Red
                Case "2" : fontBrush.Color = Color.Green
                Case "3" : fontBrush.Color = Color.Yellow
                Case "4" : fontBrush.Color = Color.Blue
                Case "5" : fontBrush.Color = Color.Magenta
                Case "6" : fontBrush.Color = Color.Cyan
            End Select

            Dim charPos As Integer
            For charPos = 0 To lines(r).Length - 1
                ' In this pass '<' and '>' switch the font and draw a space, and bold markers
                ' switch to the bold font and draw nothing.
                If (lineChars(charPos) = "<") Then
                    boolIsItalic = True
                    fillText = " "
                    currentFont = italicFont
                    If (italicExists) Then
                        ' '<' adds italic here, but the style resolution below replaces
                        ' charStyle from the flags anyway.
                        charStyle = charStyle Or FontStyle.Italic
                    End If

                ElseIf (lineChars(charPos) = ">") Then
                    boolIsItalic = False
                    fillText = " "
                    currentFont = baseFont
                    If (regularExists) Then
                        charStyle = FontStyle.Regular
                    End If

                ElseIf (lineChars(charPos) = m_boldCharLeft) Then
                    isHalfBold = True
                    fillText = ""
                    currentFont = boldFont
                    If (boldExists) Then
                        charStyle = charStyle Or FontStyle.Bold
                    End If

                ElseIf (lineChars(charPos) = m_boldCharRight) Then
                    isHalfBold = False
                    fillText = ""
                    currentFont = baseFont
                    If (regularExists) Then
                        charStyle = FontStyle.Regular
                    End If

                ElseIf (lineChars(charPos) = m_karaokeCharLeft) Then
                    ' The karaoke colour starts here. boolKaraoke is cleared only before the first
                    ' row, so a span left open carries into the following rows and overrides their
                    ' row colours.
                    fontBrush.Color = m_karaokeColor
                    boolKaraoke = True
                    fillText = ""

                ElseIf (lineChars(charPos) = m_karaokeCharRight) Then
                    fontBrush.Color = m_fontColor
                    boolKaraoke = False
                    fillText = ""

                ElseIf (lineChars(charPos) = ChrW(1)) Then 'RED
                    ' Characters 1 to 6 switch the fill to a fixed colour for the rest of the row,
                    ' and character 7 returns to FontColor. They draw nothing themselves.
                    fillText = ""
                    fontBrush.Color = Color.Red
                ElseIf (lineChars(charPos) = ChrW(2)) Then 'GRN
                    fillText = ""
                    fontBrush.Color = Color.Green
                ElseIf (lineChars(charPos) = ChrW(3)) Then 'YEL
                    fillText = ""
                    fontBrush.Color = Color.Yellow
                ElseIf (lineChars(charPos) = ChrW(4)) Then 'BLU
                    fillText = ""
                    fontBrush.Color = Color.Blue
                ElseIf (lineChars(charPos) = ChrW(5)) Then 'MAG
                    fillText = ""
                    fontBrush.Color = Color.Magenta
                ElseIf (lineChars(charPos) = ChrW(6)) Then 'CYA
                    fillText = ""
                    fontBrush.Color = Color.Cyan
                ElseIf (lineChars(charPos) = ChrW(7)) Then 'WHI
                    fillText = ""
                    fontBrush.Color = m_fontColor
                Else
                    ' Single text point
                    fillText = lineChars(charPos)
                End If

                ' An open karaoke span takes priority over every colour marker and over the row
                ' digit.
                If boolKaraoke Then
                    fontBrush.Color = m_karaokeColor
                End If

                If (isHalfBold) And Not (boolIsItalic) Then
                    'its a half bold
                    If (boldExists) Then
                        charStyle = FontStyle.Bold
                    End If
                ElseIf (boolIsItalic) And Not (isHalfBold) Then
                    'its a half italic
                    If (italicExists) Then
                        charStyle = FontStyle.Italic
                    End If
                ElseIf (boolIsItalic) And (isHalfBold) Then
                    'its a half italic and bold
                    If (italicExists) And (boldExists) Then
                        charStyle = FontStyle.Bold Or FontStyle.Italic
                    End If
                ElseIf (regularExists) Then
                    charStyle = baseFont.Style
                End If

                If IsItalic Then
                    charStyle = charStyle Or FontStyle.Italic
                End If
                If boolIsUnderline Then
                    charStyle = charStyle Or FontStyle.Underline
                End If
                If isHalfBold Then
                    charStyle = charStyle Or FontStyle.Bold
                End If

                ' create a string format
                charFormat = System.Drawing.StringFormat.GenericTypographic
                charFormat.FormatFlags = System.Drawing.StringFormatFlags.FitBlackBox
                charFormat.Alignment = StringAlignment.Near

                ' The fill path is built exactly like the outline path, at the same whole-pixel
                ' origin, so it sits inside the border drawn in pass 1.
                Dim glyphPath = New GraphicsPath
                glyphPath.AddString(fillText, _
                     currentFont.FontFamily, _
                     charStyle, _
                     FontSize, _
                     New Point(curPosX + curPos, glyphY), _
                     charFormat)

                outputGraphic.SmoothingMode = m_smoothingMode
                outputGraphic.PixelOffsetMode = m_pixelOffsetMode
                outputGraphic.InterpolationMode = m_InterpolationMode
                outputGraphic.CompositingQuality = m_compositingQuality
                outputGraphic.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

                outputGraphic.FillPath(fontBrush, glyphPath)
                glyphPath.Dispose()


                textSize = MeasureString(fillText, outputGraphic, currentFont)
                curPos += textSize.Width + m_spacing

            Next
        Next

        ' The bounds are the leftmost box X, row 0's box Y, the widest box width and the sum of
        ' the box heights, then extended by 1.5 × RowSpacing and 4 pixels. Example: two 43-pixel
        ' boxes with RowSpacing 2 give 86 + 3 + 4 = 93.
        TextBounds = GetTextBounds(rectVector)
        TextBounds.Height = CInt(((TextBounds.Height) + (m_rowSpacing * 1.5)))
        TextBounds.Height = TextBounds.Height + 4
        ' Cropping comes before softening, so the blur works only on the cropped area.
        If m_cropBitmap Then m_Bitmap = Bitmaps.CropBitmap(m_Bitmap, TextBounds.X, TextBounds.Y, TextBounds.Width, TextBounds.Height)
        If m_imageSoftening > 0.0F Then Bitmaps.BlurBitmap(m_Bitmap, m_imageSoftening)

        ' Any exception while the fonts, graphics and brushes are released is swallowed, so the
        ' results below are still returned.
        Try
            If Not baseFont Is Nothing Then baseFont.Dispose()
            If Not italicFont Is Nothing Then italicFont.Dispose()
            If Not currentFont Is Nothing Then currentFont.Dispose()
            If Not boldFont Is Nothing Then boldFont.Dispose()
            If Not underlineFont Is Nothing Then underlineFont.Dispose()
            outputGraphic.Dispose()
            fontBrush.Dispose()
            brushBorder.Dispose()
            brushBox.Dispose()
        Catch ex As Exception
        End Try
        m_alignment = userAlignment

        ' xPos and yPos stay in full-canvas coordinates even after a crop, which lets a host place
        ' the cropped image where the text was drawn. The width and height come from the final,
        ' possibly cropped, bitmap.
        xPos = TextBounds.X
        yPos = TextBounds.Y
        outputWidth = m_Bitmap.Width
        outputHeight = m_Bitmap.Height
        RaiseEvent BitmapDrawn()
    End Sub

    ''' <summary>
    ''' Builds an ImageWidth × ImageHeight canvas with no text: transparent at 32 bits, and solid
    ''' magenta at 8 bits so that SaveBlankBitmapAs keys it out.
    ''' </summary>
    Public Sub CreateBlankBitmap()
        Dim imgWidth As Integer
        Dim imgHeight As Integer

        imgWidth = m_imageWidth
        imgHeight = m_imageHeight
        m_BlankBitmap = New Bitmap(imgWidth, imgHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim outputGraphic As Graphics = System.Drawing.Graphics.FromImage(m_BlankBitmap)

        outputGraphic.Clear(Color.Transparent)
        If m_bitDepth = 8 Then
            Dim brushMagenta As SolidBrush = New SolidBrush(Color.Magenta)
            outputGraphic.FillRectangle(brushMagenta, New Rectangle(0, 0, imgWidth, imgHeight))
            brushMagenta.Dispose()
        End If
        outputGraphic.Dispose()
    End Sub

    ''' <summary>
    ''' Left-to-right renderer like DrawBitmap, but simpler. Fonts are created without checking
    ''' which faces exist, layout values are rounded to Integers and there is no AlignmentString.
    ''' There is also no karaoke markup and no character 7, braces are not removed when measuring,
    ''' long subtitles get no two-group layout, and the border alpha is 245. The ByRef results mean
    ''' the same as in DrawBitmap.
    ''' </summary>
    Public Sub DrawBitmapBorderAndShadow(Optional ByRef xPos As Integer = Nothing, _
                                         Optional ByRef yPos As Integer = Nothing, _
                                         Optional ByRef outputWidth As Integer = Nothing, _
                                         Optional ByRef outputHeight As Integer = Nothing, _
                                         Optional ByVal IsItalic As Boolean = False, _
                                         Optional ByVal rowNumber As Integer = 0, _
                                         Optional ByVal ColorString As String = "00000000000")
        Dim baselineY As Integer
        Dim ceilingY As Integer
        Dim imgWidth As Integer
        Dim imgHeight As Integer
        Dim leftMarginX As Integer
        Dim rightMarginX As Integer
        Dim brushBorder As System.Drawing.SolidBrush
        Dim brushBox As System.Drawing.SolidBrush
        Dim fontDescent As Single
        Dim fontEm As Single
        Dim fontAscent As Single
        Dim lineSpacing As Single
        Dim leading As Single
        Dim italicFont As Font
        Dim TextBounds As Rectangle
        Dim currentFont, boldFont As Font
        Dim rectBox As Rectangle
        Dim rectVector() As Rectangle
        Dim c, r, charPos As Integer
        Dim textSize As SizeF
        Dim isHalfBold As Boolean
        Dim boolIsItalic As Boolean
        Dim curPos As Single
        Dim outputGraphic As Graphics
        Dim rectBorderMargin As Rectangle
        Dim curPosX As Integer
        Dim blockPosX As Integer
        Dim curLogicalWidth As Integer
        Dim glyphY As Integer
        Dim rowTop, glyphYOffset As Single
        Dim charFormat As StringFormat
        Dim imageText As String
        Dim fillText As String
        Dim blurMatrix As Bitmaps.Matrix
        Dim borderAlpha As Integer = 245

        imgWidth = m_imageWidth
        imgHeight = m_imageHeight
        ' The Integer locals round these results. Example: height 576 with Baseline 10 gives
        ' 518.4, stored as 518.
        baselineY = imgHeight * (100 - m_baseline) / 100
        ceilingY = imgHeight * m_ceiling / 100
        leftMarginX = m_imageWidth * m_marginLeft / 100
        rightMarginX = m_imageWidth * m_marginRight / 100
        Dim charStyle As FontStyle
        If m_fontBold Then
            charStyle = FontStyle.Bold
        Else
            charStyle = FontStyle.Regular
        End If
        'Set fonts according to the setting
        currentFont = New Font(m_fontName, FontSize, charStyle, GraphicsUnit.Pixel)
        ' Here the base and current fonts are separate instances of the same face, and the italic
        ' and bold fonts are always created directly.
        Dim baseFont As Font = New Font(m_fontName, FontSize, charStyle, GraphicsUnit.Pixel)
        italicFont = New Font(m_fontName, FontSize, FontStyle.Italic, GraphicsUnit.Pixel)
        boldFont = New Font(m_fontName, FontSize, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim fontBrush As New SolidBrush(m_fontColor)
        brushBorder = New System.Drawing.SolidBrush(Color.FromArgb(borderAlpha, m_borderColor))
        brushBox = New System.Drawing.SolidBrush(Color.FromArgb(CInt((m_boxOpacity * 255 / 100)), Color.Black))
        If m_boxType = 130 Or m_boxType = 132 Then brushBox.Color = Color.FromArgb(255, Color.Black)

        m_Bitmap = New Bitmap(imgWidth, imgHeight, PixelFormat.Format32bppArgb)

        outputGraphic = Graphics.FromImage(m_Bitmap)

        fontEm = GetPixelsFromDesignUnits(currentFont.FontFamily.GetEmHeight(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontAscent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellAscent(currentFont.Style), currentFont, outputGraphic.DpiY)
        lineSpacing = GetPixelsFromDesignUnits(currentFont.FontFamily.GetLineSpacing(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontDescent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellDescent(currentFont.Style), currentFont, outputGraphic.DpiY)
        leading = lineSpacing - (fontAscent + fontDescent)
        '=============================================================
        outputGraphic.Clear(Color.Transparent)


        If m_bitDepth = 8 Then
            Dim brushMagenta As SolidBrush = New SolidBrush(Color.Magenta)
            outputGraphic.FillRectangle(brushMagenta, New Rectangle(0, 0, imgWidth, imgHeight))
            brushMagenta.Dispose()
        End If

        outputGraphic.SmoothingMode = m_smoothingMode
        ' Interpolation and compositing are fixed here; only smoothing and pixel offset follow the
        ' properties.
        outputGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
        outputGraphic.CompositingQuality = CompositingQuality.HighQuality

        Dim lines() As String

        lines = Split(m_subtitleText, vbNewLine)

        ReDim rectVector(lines.Length - 1)
        curLogicalWidth = 0
        blockPosX = 0
        If m_alignment = 3 Then
            For c = 0 To lines.Length - 1
                Dim lineChars() As Char
                lineChars = lines(c).ToCharArray()
                textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)

                textSize.Width += (lineChars.Length * m_spacing) - m_spacing

                If (textSize.Width > curLogicalWidth) Then
                    curLogicalWidth = textSize.Width
                    blockPosX = CInt((imgWidth - curLogicalWidth) / 2)
                End If
            Next
        End If

        ' Pass 1: borders, shadows and boxes
        For r = 0 To lines.Length - 1
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)
            textSize.Width += (lineChars.Length * m_spacing) - m_spacing
            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer
            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If
            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)
            ' Rows are spaced em plus RowSpacing apart here, the opposite sign from DrawBitmap.
            ' Example: em 42.67 and RowSpacing 2 put rows 44.67 apart, against 40.67 in
            ' DrawBitmap.
            rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight - m_rowSpacing * ((lines.Length - 1) - r)
            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            If (rowTop < ceilingY) Then
                rowTop = ceilingY
            End If

            ' end of calculations
            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            glyphY = rowTop + glyphYOffset

            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            If (m_drawMargins) Then
                rectBorderMargin = New Rectangle()
                rectBorderMargin.X = leftMarginX
                rectBorderMargin.Y = ceilingY
                rectBorderMargin.Width = imgWidth - (leftMarginX + rightMarginX)
                rectBorderMargin.Height = baselineY - ceilingY
                outputGraphic.DrawRectangle(New Pen(Color.Cyan, 1), rectBorderMargin)
            End If
            rectBox = New Rectangle()
            If (m_boxType < 132) Then
                rectBox.X = curPosX - m_boxPadLeft - m_borderSize
                ' Box tops sit at rowTop minus the top padding, without DrawBitmap's half-offset.
                rectBox.Y = CInt(rowTop) - m_boxPadTop
                rectBox.Width = CInt(textSize.Width) + m_boxPadLeft + m_boxPadRight + (m_borderSize * 2)
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom

            ElseIf (m_boxType > 131) Then

                rectBox.X = 0
                rectBox.Y = CInt(rowTop) - m_boxPadTop
                rectBox.Width = imgWidth
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom
            End If
            If (m_xOffset3D <> 0) Then
                rectBox.X = 0
                rectBox.Width = imgWidth
            End If
            If (m_boxType > 128) And Not m_borderBlurDepth AndAlso _
             (textSize.Width - ((lineChars.Length * m_spacing) - m_spacing)) > 0 Then
                outputGraphic.FillRectangle(brushBox, rectBox)
            End If

            rectVector(r) = rectBox

            boolIsItalic = False
            isHalfBold = False
            imageText = ""
            curPos = 0

            If (m_borderSize > 0) Then
                Dim charStartPos As Integer


                For charStartPos = 0 To lines(r).Length - 1
                    ' In this markup '<' and '>' toggle italic and draw a space, and bold markers
                    ' switch fonts. Characters 1 to 6 draw nothing, while character 7 and the
                    ' karaoke markers are drawn like ordinary text.
                    If (lineChars(charStartPos) = "<") Then
                        boolIsItalic = True
                        imageText = " "
                        currentFont = italicFont
                        charStyle = FontStyle.Italic
                    ElseIf (lineChars(charStartPos) = ">") Then
                        boolIsItalic = False
                        imageText = " "
                        currentFont = baseFont
                        charStyle = FontStyle.Regular
                    ElseIf (lineChars(charStartPos) = m_boldCharLeft) Then
                        isHalfBold = True
                        imageText = ""
                        currentFont = boldFont
                        charStyle = FontStyle.Bold
                    ElseIf (lineChars(charStartPos) = m_boldCharRight) Then
                        isHalfBold = False
                        imageText = ""
                        currentFont = baseFont
                        charStyle = FontStyle.Regular
                    ElseIf (lineChars(charStartPos) = ChrW(1)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(2)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(3)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(4)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(5)) Then
                        imageText = ""
                    ElseIf (lineChars(charStartPos) = ChrW(6)) Then
                        imageText = ""
                    Else
                        ' Single text point
                        imageText = lineChars(charStartPos)
                    End If


                    ' The style comes from the flags with no check of which faces exist, and only
                    ' IsItalic is added afterwards.
                    If (isHalfBold) And Not (boolIsItalic) Then
                        charStyle = FontStyle.Bold
                    ElseIf (boolIsItalic) And Not (isHalfBold) Then
                        charStyle = FontStyle.Italic
                    ElseIf (boolIsItalic) And (isHalfBold) Then
                        charStyle = FontStyle.Bold Or FontStyle.Italic
                    Else
                        charStyle = baseFont.Style
                    End If


                    If IsItalic Then
                        charStyle = charStyle Or FontStyle.Italic
                    End If
                    ' create a string format

                    charFormat = System.Drawing.StringFormat.GenericTypographic
                    charFormat.FormatFlags = System.Drawing.StringFormatFlags.FitBlackBox
                    charFormat.Alignment = StringAlignment.Near
                    Dim outlinePath As New GraphicsPath
                    outlinePath.AddString(imageText, _
                           currentFont.FontFamily, _
                           charStyle, _
                           FontSize, _
                           New Point(curPosX + curPos, glyphY), _
                           charFormat)

                    Dim outlinePen As Pen = New Pen(brushBorder, m_borderSize * 2)
                    outlinePen.LineJoin = m_borderShape
                    outputGraphic.SmoothingMode = m_smoothingMode
                    outputGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
                    outputGraphic.CompositingQuality = CompositingQuality.HighQuality
                    outputGraphic.PixelOffsetMode = m_pixelOffsetMode
                    outputGraphic.DrawPath(outlinePen, outlinePath)
                    If (ShadowX > 0) Or (ShadowY > 0) Then
                        outlinePath.Reset()
                        outlinePath.AddString(imageText, _
                               currentFont.FontFamily, _
                               charStyle, _
                               FontSize, _
                               New Point(curPosX + curPos + ShadowX, glyphY + ShadowY), _
                               charFormat)

                        outputGraphic.DrawPath(outlinePen, outlinePath)
                    End If
                    outlinePen.Dispose()
                    outlinePath.Dispose()

                    ' Determine horizontal size of char string, add to horiz offset
                    textSize = MeasureString(imageText, outputGraphic, currentFont)
                    curPos += textSize.Width + m_spacing
                Next

                curPos = 0.0
            End If

        Next

        If m_borderBlurDepth > 0 Then

            blurMatrix.SetHigh()
            For blurPass As Integer = 1 To CInt(Math.Round(m_borderBlurDepth))
                m_Bitmap = Bitmaps.BlurBitmapSrc32(m_Bitmap, blurMatrix, 0, rectVector(0).Y, 0, 0)
            Next
            m_Bitmap = Bitmaps.SetAlphaLevels3(m_Bitmap, m_borderColor, borderAlpha)
        End If

        ' Pass 2: the characters themselves
        For r = 0 To lines.Length - 1
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            ' Pass 2 mirrors pass 1's geometry line for line, so the fills match the outlines.
            textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)
            textSize.Width += (lineChars.Length * m_spacing) - m_spacing
            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer
            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If
            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)
            rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight - m_rowSpacing * ((lines.Length - 1) - r)
            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            If (rowTop < ceilingY) Then
                rowTop = ceilingY
            End If

            ' end of calculations
            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            glyphY = rowTop + glyphYOffset

            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            boolIsItalic = False
            isHalfBold = False
            fillText = ""
            curPos = 0

            ' Vertical color change
            fontBrush.Color = m_fontColor
            Select Case (ColorString.Substring(r, 1))
                Case "0", "7" : fontBrush.Color = m_fontColor
                Case "1" : fontBrush.Color = Color.Red
                Case "2" : fontBrush.Color = Color.Green
                Case "3" : fontBrush.Color = Color.Yellow
                Case "4" : fontBrush.Color = Color.Blue
                Case "5" : fontBrush.Color = Color.Magenta
                Case "6" : fontBrush.Color = Color.Cyan
            End Select


            ' Characters 1 to 6 set the fill colour for the rest of the row. There is no reset
            ' character here, so only the next row's digit restores FontColor.
            For charPos = 0 To lines(r).Length - 1
                If (lineChars(charPos) = "<") Then
                    boolIsItalic = True
                    fillText = " "
                    currentFont = italicFont
                    charStyle = charStyle Or FontStyle.Italic

                ElseIf (lineChars(charPos) = ">") Then
                    boolIsItalic = False
                    fillText = " "
                    currentFont = baseFont
                    charStyle = FontStyle.Regular

                ElseIf (lineChars(charPos) = m_boldCharLeft) Then
                    isHalfBold = True
                    fillText = ""
                    currentFont = boldFont
                    charStyle = charStyle Or FontStyle.Bold

                ElseIf (lineChars(charPos) = m_boldCharRight) Then
                    isHalfBold = False
                    fillText = ""
                    currentFont = baseFont
                    charStyle = FontStyle.Regular

                ElseIf (lineChars(charPos) = ChrW(1)) Then 'RED
                    fillText = ""
                    fontBrush.Color = Color.Red
                ElseIf (lineChars(charPos) = ChrW(2)) Then 'GRN
                    fillText = ""
                    fontBrush.Color = Color.Green
                ElseIf (lineChars(charPos) = ChrW(3)) Then 'YEL
                    fillText = ""
                    fontBrush.Color = Color.Yellow
                ElseIf (lineChars(charPos) = ChrW(4)) Then 'BLU
                    fillText = ""
                    fontBrush.Color = Color.Blue
                ElseIf (lineChars(charPos) = ChrW(5)) Then 'MAG
                    fillText = ""
                    fontBrush.Color = Color.Magenta
                ElseIf (lineChars(charPos) = ChrW(6)) Then 'CYA
                    fillText = ""
                    fontBrush.Color = Color.Cyan
                Else
                    ' Single text point
                    fillText = lineChars(charPos)
                End If

                If (isHalfBold) And Not (boolIsItalic) Then
                    'its a half bold
                    charStyle = FontStyle.Bold
                ElseIf (boolIsItalic) And Not (isHalfBold) Then
                    'its a half italic
                    charStyle = FontStyle.Italic
                ElseIf (boolIsItalic) And (isHalfBold) Then
                    'its a half italic and bold
                    charStyle = FontStyle.Bold Or FontStyle.Italic
                Else
                    charStyle = baseFont.Style
                End If

                If IsItalic Then
                    charStyle = charStyle Or FontStyle.Italic
                End If

                ' create a string format
                charFormat = System.Drawing.StringFormat.GenericTypographic
                charFormat.FormatFlags = System.Drawing.StringFormatFlags.FitBlackBox
                charFormat.Alignment = StringAlignment.Near
                Dim glyphPath = New GraphicsPath

                glyphPath.AddString(fillText, _
                     currentFont.FontFamily, _
                     charStyle, _
                     FontSize, _
                     New Point(curPosX + curPos, glyphY), _
                     charFormat)
                outputGraphic.SmoothingMode = m_smoothingMode
                outputGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
                outputGraphic.CompositingQuality = CompositingQuality.HighQuality
                outputGraphic.PixelOffsetMode = m_pixelOffsetMode
                outputGraphic.FillPath(fontBrush, glyphPath)
                glyphPath.Dispose()

                textSize = MeasureString(fillText, outputGraphic, currentFont)
                curPos += textSize.Width + m_spacing

            Next

        Next

        ' The bounds, the crop and the softening follow DrawBitmap: union of the row boxes, height
        ' plus 1.5 × RowSpacing and 4 pixels, crop before blur.
        TextBounds = GetTextBounds(rectVector)
        TextBounds.Height = CInt(((TextBounds.Height) + (m_rowSpacing * 1.5)))
        TextBounds.Height = TextBounds.Height + 4
        If m_cropBitmap Then m_Bitmap = Bitmaps.CropBitmap(m_Bitmap, TextBounds.X, TextBounds.Y, TextBounds.Width, TextBounds.Height)
        If m_imageSoftening > 0.0F Then Bitmaps.BlurBitmap(m_Bitmap, m_imageSoftening)

        baseFont.Dispose()
        italicFont.Dispose()
        currentFont.Dispose()

        outputGraphic.Dispose()
        fontBrush.Dispose()
        brushBorder.Dispose()
        brushBox.Dispose()

        ' Return bitmap
        xPos = TextBounds.X
        yPos = TextBounds.Y
        outputWidth = m_Bitmap.Width
        outputHeight = m_Bitmap.Height
        RaiseEvent BitmapDrawn()
    End Sub

    ''' <summary>
    ''' Right-to-left renderer. Each line is laid out as one string with DirectionRightToLeft, so
    ''' markup characters are drawn as text rather than interpreted. No CharacterSpacing is applied,
    ''' and there are no per-row colours and no softening. Boxes and outlines come first, then the
    ''' optional blur, then the text.
    ''' </summary>
    Public Sub DrawBitmapRightToLeft(Optional ByRef xPos As Integer = Nothing, _
                                     Optional ByRef yPos As Integer = Nothing, _
                                     Optional ByRef outputWidth As Integer = Nothing, _
                                     Optional ByRef outputHeight As Integer = Nothing, _
                                     Optional ByVal IsItalic As Boolean = False, _
                                     Optional ByVal rowNumber As Integer = 0)
        Dim baselineY As Integer
        Dim ceilingY As Integer
        Dim imgWidth As Integer
        Dim imgHeight As Integer
        Dim leftMarginX As Integer
        Dim rightMarginX As Integer
        Dim brushBorder As System.Drawing.SolidBrush
        Dim brushBox As System.Drawing.SolidBrush
        Dim fontDescent As Single
        Dim fontEm As Single
        Dim fontAscent As Single
        Dim lineSpacing As Single
        Dim leading As Single
        Dim italicFont As Font
        Dim currentFont As Font
        Dim TextBounds As Rectangle
        Dim rectBox As Rectangle
        Dim rectVector() As Rectangle
        Dim c, r As Integer
        Dim textSize As SizeF
        Dim outputGraphic As Graphics
        Dim rectBorderMargin As Rectangle
        Dim curPosX As Integer
        Dim blockPosX As Integer
        Dim curLogicalWidth As Integer
        Dim glyphY As Integer
        Dim rowTop, glyphYOffset As Single
        Dim boolIsItalic As Boolean
        Dim curPos As Single
        Dim blurMatrix As Bitmaps.Matrix
        Dim borderAlpha As Integer = 245

        imgWidth = m_imageWidth
        imgHeight = m_imageHeight
        ' Integer layout values, rounded as in DrawBitmapBorderAndShadow.
        baselineY = imgHeight * (100 - m_baseline) / 100
        ceilingY = imgHeight * m_ceiling / 100
        leftMarginX = m_imageWidth * m_marginLeft / 100
        rightMarginX = m_imageWidth * m_marginRight / 100

        'Set fonts according to the setting
        Dim charStyle As FontStyle
        If m_fontBold Then
            charStyle = FontStyle.Bold
        Else
            charStyle = FontStyle.Regular
        End If
        currentFont = New Font(m_fontName, FontSize, charStyle, GraphicsUnit.Pixel)
        Dim baseFont As Font = New Font(m_fontName, FontSize, charStyle, GraphicsUnit.Pixel)
        italicFont = New Font(m_fontName, FontSize, FontStyle.Italic, GraphicsUnit.Pixel)

        Dim fontBrush As New SolidBrush(m_fontColor)
        brushBorder = New System.Drawing.SolidBrush(Color.FromArgb(borderAlpha, m_borderColor))
        brushBox = New System.Drawing.SolidBrush(Color.FromArgb(CInt((m_boxOpacity * 255 / 100)), Color.Black))
        If m_boxType = 130 Or m_boxType = 132 Then brushBox.Color = Color.FromArgb(255, Color.Black)

        m_Bitmap = New Bitmap(imgWidth, imgHeight, PixelFormat.Format32bppArgb)

        outputGraphic = Graphics.FromImage(m_Bitmap)

        fontEm = GetPixelsFromDesignUnits(currentFont.FontFamily.GetEmHeight(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontAscent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellAscent(currentFont.Style), currentFont, outputGraphic.DpiY)
        lineSpacing = GetPixelsFromDesignUnits(currentFont.FontFamily.GetLineSpacing(currentFont.Style), currentFont, outputGraphic.DpiY)
        fontDescent = GetPixelsFromDesignUnits(currentFont.FontFamily.GetCellDescent(currentFont.Style), currentFont, outputGraphic.DpiY)
        leading = lineSpacing - (fontAscent + fontDescent)
        '=============================================================
        outputGraphic.Clear(Color.Transparent)


        If m_bitDepth = 8 Then
            Dim brushMagenta As SolidBrush = New SolidBrush(Color.Magenta)
            outputGraphic.FillRectangle(brushMagenta, New Rectangle(0, 0, imgWidth, imgHeight))
            brushMagenta.Dispose()
        End If

        outputGraphic.SmoothingMode = m_smoothingMode
        outputGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
        outputGraphic.CompositingQuality = CompositingQuality.HighQuality

        Dim lines() As String

        lines = Split(m_subtitleText, vbNewLine)

        ReDim rectVector(lines.Length - 1)
        curLogicalWidth = 0
        blockPosX = 0
        If m_alignment = 3 Then
            For c = 0 To lines.Length - 1
                Dim lineChars() As Char
                lineChars = lines(c).ToCharArray()
                textSize = Me.GetStringSizeF(lineChars, outputGraphic, currentFont, italicFont, baseFont)

                textSize.Width += (lineChars.Length * m_spacing) - m_spacing

                If (textSize.Width > curLogicalWidth) Then
                    curLogicalWidth = textSize.Width
                    blockPosX = CInt((imgWidth - curLogicalWidth) / 2)
                End If
            Next
        End If

        ' Pass 1: borders and boxes
        For r = 0 To lines.Length - 1
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            ' The whole line is measured in one call, so CharacterSpacing is left out of its
            ' width.
            textSize = MeasureString(lines(r), outputGraphic, currentFont)

            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer
            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If
            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)
            ' Same row spacing as DrawBitmapBorderAndShadow: rows sit em plus RowSpacing apart.
            rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight - m_rowSpacing * ((lines.Length - 1) - r)
            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            If (rowTop < ceilingY) Then
                rowTop = ceilingY
            End If

            ' end of calculations
            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            glyphY = rowTop + glyphYOffset

            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            If (m_drawMargins) Then
                rectBorderMargin = New Rectangle()
                rectBorderMargin.X = leftMarginX
                rectBorderMargin.Y = ceilingY
                rectBorderMargin.Width = imgWidth - (leftMarginX + rightMarginX)
                rectBorderMargin.Height = baselineY - ceilingY
                outputGraphic.DrawRectangle(New Pen(Color.Cyan, 1), rectBorderMargin)

            End If
            rectBox = New Rectangle()
            If (m_boxType < 132) Then
                rectBox.X = curPosX - m_boxPadLeft - m_borderSize
                rectBox.Y = CInt(rowTop) - m_boxPadTop
                rectBox.Width = CInt(textSize.Width) + m_boxPadLeft + m_boxPadRight + (m_borderSize * 2)
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom

            ElseIf (m_boxType > 131) Then
                rectBox.X = 0
                rectBox.Y = CInt(rowTop) - m_boxPadTop
                rectBox.Width = imgWidth
                rectBox.Height = CInt(fontEm) + m_boxPadTop + m_boxPadBottom
            End If
            If (m_xOffset3D <> 0) Then
                rectBox.X = 0
                rectBox.Width = imgWidth
            End If
            If (m_boxType > 128) And Not m_borderBlurDepth AndAlso _
             (textSize.Width - ((lineChars.Length * m_spacing) - m_spacing)) > 0 Then
                outputGraphic.FillRectangle(brushBox, rectBox)
            End If

            rectVector(r) = rectBox

            boolIsItalic = False
            curPos = 0

            ' The border pass runs only with BorderSize above zero, and there is no separate
            ' shadow path.
            If (m_borderSize > 0) Then
                ' create a right-to-left string format
                Dim charFormat As StringFormat = System.Drawing.StringFormat.GenericTypographic
                ' This format pairs DirectionRightToLeft with far alignment and no clipping. The
                ' fill pass builds an identical format, so the outline and the text lay out the
                ' same way.
                charFormat.LineAlignment = StringAlignment.Near
                charFormat.Alignment = StringAlignment.Far
                charFormat.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft Or System.Drawing.StringFormatFlags.FitBlackBox Or System.Drawing.StringFormatFlags.NoClip

                Dim outlinePath As New GraphicsPath
                ' The single outline is placed at the shadow offset. With ShadowX and ShadowY at 0
                ' it frames the text; with other values it falls beside the text as a shadow in
                ' the border colour.
                outlinePath.AddString(lines(r), _
                       currentFont.FontFamily, _
                       charStyle, _
                       FontSize, _
                       New Point(curPosX + m_shadowX, glyphY + m_shadowY), _
                       charFormat)

                Dim outlinePen As Pen = New Pen(brushBorder, m_borderSize * 2)
                outlinePen.LineJoin = m_borderShape
                outputGraphic.TextRenderingHint = TextRenderingHint.AntiAlias
                outputGraphic.PixelOffsetMode = m_pixelOffsetMode
                outputGraphic.DrawPath(outlinePen, outlinePath)
                outlinePen.Dispose()
                outlinePath.Dispose()

            End If

        Next

        If m_borderBlurDepth > 0 Then
            blurMatrix.SetHigh()
            For blurPass As Integer = 1 To CInt(Math.Round(m_borderBlurDepth))
                m_Bitmap = Bitmaps.BlurBitmapSrc32(m_Bitmap, blurMatrix, 0, rectVector(0).Y, 0, 0)
            Next
            m_Bitmap = Bitmaps.SetAlphaLevels3(m_Bitmap, m_borderColor, borderAlpha)
        End If

        ' Pass 2: the text itself
        For r = 0 To lines.Length - 1
            Dim lineChars() As Char
            lineChars = lines(r).ToCharArray()
            textSize = MeasureString(lines(r), outputGraphic, currentFont)

            Dim firstRowAtCeiling As Boolean = False
            Dim slotHeight As Integer
            Dim freeSlots As Integer

            If rowNumber + lines.Length > 10 Then
                rowNumber = MAX_LINES - lines.Length
                firstRowAtCeiling = True
            End If
            freeSlots = MAX_LINES - lines.Length
            If (freeSlots <= 0) Then
                freeSlots = 1
            End If
            slotHeight = ((baselineY - ceilingY - (lines.Length * fontEm - m_rowSpacing)) / freeSlots)
            rowTop = baselineY - fontEm * lines.Length + fontEm * r - rowNumber * slotHeight - m_rowSpacing * ((lines.Length - 1) - r)
            If (firstRowAtCeiling) Then
                If (r = 0) Then
                    rowTop = ceilingY
                End If
            End If

            If (rowTop < ceilingY) Then
                rowTop = ceilingY
            End If

            ' end of calculations
            glyphYOffset = fontEm - currentFont.Height + leading + m_ascentAdjust - m_borderSize
            glyphY = rowTop + glyphYOffset

            If (m_alignment = 0) Then
                curPosX = leftMarginX
            ElseIf (m_alignment = 2) Then
                curPosX = (imgWidth - textSize.Width) / 2
            ElseIf (m_alignment = 1) Then
                curPosX = imgWidth - rightMarginX - textSize.Width
            ElseIf m_alignment = 3 Then
                curPosX = blockPosX
            End If
            curPosX += m_marginCentre
            curPosX = curPosX + m_xOffset3D

            boolIsItalic = False
            curPos = 0

            fontBrush.Color = m_fontColor
            Dim charFormat As StringFormat = System.Drawing.StringFormat.GenericTypographic
            charFormat.LineAlignment = StringAlignment.Near
            charFormat.Alignment = StringAlignment.Far
            charFormat.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft Or System.Drawing.StringFormatFlags.FitBlackBox Or System.Drawing.StringFormatFlags.NoClip

            outputGraphic.PixelOffsetMode = m_pixelOffsetMode
            outputGraphic.SmoothingMode = m_smoothingMode
            outputGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
            outputGraphic.CompositingQuality = CompositingQuality.HighQuality
            outputGraphic.TextRenderingHint = TextRenderingHint.AntiAlias
            ' The text is drawn with DrawString and currentFont rather than a filled path, under
            ' plain anti-aliasing.
            outputGraphic.DrawString(lines(r), currentFont, fontBrush, New Point(curPosX, glyphY), charFormat)

        Next

        TextBounds = GetTextBounds(rectVector)
        TextBounds.Height = CInt(((TextBounds.Height) + (m_rowSpacing * 1.5)))
        TextBounds.Height = TextBounds.Height + 4
        ' The crop uses the same bounds rule as the other draw methods, and no softening follows.
        If m_cropBitmap Then m_Bitmap = Bitmaps.CropBitmap(m_Bitmap, TextBounds.X, TextBounds.Y, TextBounds.Width, TextBounds.Height)

        baseFont.Dispose()
        italicFont.Dispose()
        currentFont.Dispose()
        outputGraphic.Dispose()
        fontBrush.Dispose()
        brushBorder.Dispose()
        brushBox.Dispose()

        ' Return bitmap
        xPos = TextBounds.X
        yPos = TextBounds.Y
        outputWidth = m_Bitmap.Width
        outputHeight = m_Bitmap.Height
        RaiseEvent BitmapDrawn()
    End Sub

    ''' <summary>
    ''' Shows a copy of m_Bitmap in pbPreview. With no drawn bitmap it first creates an empty one,
    ''' so m_Bitmap is no longer Nothing afterwards and SaveBitmap would then save that empty
    ''' canvas.
    ''' </summary>
    Public Sub PreviewBitmap()
        ' Any failure, such as a zero image size, is swallowed and leaves the previous preview in
        ' place.
        Try
            If m_Bitmap Is Nothing Then
                m_Bitmap = New Bitmap(m_imageWidth, m_imageHeight, PixelFormat.Format32bppArgb)
            End If
            Dim outputBitmap As Bitmap
            ' The preview gets its own clone, so later draws or DisposeBitmap do not affect the
            ' displayed image.
            outputBitmap = m_Bitmap.Clone(New Rectangle(0, 0, m_Bitmap.Width, m_Bitmap.Height), m_Bitmap.PixelFormat)
            Dim oldPreview As Image = pbPreview.Image
            pbPreview.Image = outputBitmap
            ' The old preview is disposed only after the PictureBox holds the new one, so it is
            ' never displayed once disposed.
            If oldPreview IsNot Nothing Then oldPreview.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' m_Bitmap is cleared, so SaveBitmap saves nothing and PreviewBitmap shows an empty image until
    ''' the next draw.
    ''' </summary>
    Public Sub DisposeBitmap()
        ' Requires a drawn bitmap: with m_Bitmap already Nothing, the Dispose call throws a
        ' NullReferenceException.
        m_Bitmap.Dispose()
        m_Bitmap = Nothing
    End Sub

    ''' <summary>
    ''' The same rule holds for the blank canvas. Afterwards SaveBlankBitmapAs writes nothing until
    ''' CreateBlankBitmap runs again.
    ''' </summary>
    Public Sub DisposeBlankBitmap()
        m_BlankBitmap.Dispose()
        m_BlankBitmap = Nothing
    End Sub


    ''' <summary>
    ''' Measures with the typographic format so no padding is added. MeasureTrailingSpaces gives a
    ''' lone space (used for '&lt;' and '&gt;') its real width instead of zero, and the maximum
    ''' width prevents wrapping.
    ''' </summary>
    Private Function MeasureString(ByVal text As String, ByVal g As Graphics, ByVal f As Font) As SizeF
        Dim measureFormat As StringFormat

        measureFormat = System.Drawing.StringFormat.GenericTypographic
        measureFormat.FormatFlags = System.Drawing.StringFormatFlags.FitBlackBox Or _
           System.Drawing.StringFormatFlags.MeasureTrailingSpaces Or _
           System.Drawing.StringFormatFlags.LineLimit Or _
           System.Drawing.StringFormatFlags.NoClip

        Return g.MeasureString(text, f, Integer.MaxValue, measureFormat)


    End Function

    ''' <summary>
    ''' Union used for xPos, yPos and cropping. It needs at least one rectangle, which the
    ''' single-row minimum from Split provides. Example: boxes at X 205 (width 310) and X 150 (width
    ''' 420) give X 150 and width 420, and the height is the sum of the box heights even when rows
    ''' overlap.
    ''' </summary>
    Private Function GetTextBounds(ByVal rects() As Rectangle) As Rectangle
        ' Starting minimum: any box left of x 99999 replaces it.
        Dim minX As Integer = 99999
        Dim maxWidth As Integer = 0
        Dim returnRect As Rectangle
        Dim i As Integer
        Dim totalHeight As Integer = 0

        ' Y is taken from row 0 rather than from the smallest Y.
        returnRect.Y = rects(0).Y

        For i = 0 To rects.Length - 1
            If (rects(i).X < minX) Then
                minX = rects(i).X
            End If
            ' The width is the widest box, not the span from minX to the furthest right edge.
            If (rects(i).Width > maxWidth) Then
                maxWidth = rects(i).Width

            End If
            totalHeight += rects(i).Height
        Next i

        returnRect.X = minX
        returnRect.Width = maxWidth
        returnRect.Height = totalHeight

        Return returnRect
    End Function

    ''' <summary>
    ''' The width is a sum of single-character measurements, matching how the draw loops advance one
    ''' character at a time. '&lt;' switches the following characters to the italic font and '&gt;'
    ''' back to the normal one, both measured as a space, and every other character, markers
    ''' included, is measured as it is. Example: 'ab' is the width of 'a' plus the width of 'b'.
    ''' </summary>
    Private Function GetStringSizeF(ByVal chars() As Char, ByVal g As Graphics, _
                                    ByVal fontCurrent As Font, ByVal fontItalic As Font, _
                                    ByVal fontNormal As Font) As SizeF
        Dim isItalic As Boolean = False
        Dim returnSize As New SizeF
        Dim curChar As String = ""
        Dim i As Integer


        'If we don't have any characters, just return an empty size
        If chars.Length = 0 Then Return returnSize
        For i = 0 To chars.Length - 1
            If (chars(i) = "<") Then
                isItalic = True
                curChar = " "
                fontCurrent = fontItalic
            ElseIf (chars(i) = ">") Then
                isItalic = False
                curChar = " "
                fontCurrent = fontNormal
            Else
                curChar = chars(i)
            End If

            'Set the width by adding the width of the current string
            returnSize.Width += Me.MeasureString(curChar, g, fontCurrent).Width

        Next i
        'Set the height to the height of the first character
        returnSize.Height = Me.MeasureString(chars(0), g, fontCurrent).Height

        ' The height is measured from the first character using whichever font the loop ended on,
        ' so a line ending inside an italic span is measured in italic. An empty array has already
        ' returned 0 × 0.
        Return returnSize

    End Function

    ''' <summary>
    ''' Converts points to pixels at the given dpi. Example: 32 points at 120 dpi gives 53.33.
    ''' </summary>
    Private Function GetPixelsFromPoints(ByVal points As Single, _
                                 ByVal dpi As Single) As Single
        Return dpi * points / 72
    End Function

    ''' <summary>
    ''' Scales a design-unit metric by the em: pixels per unit = em in pixels ÷ the family's em
    ''' height in units. Example: with an em of 2048 units drawn at 42.67 pixels, an ascent of 1854
    ''' units becomes 38.63 pixels.
    ''' </summary>
    Private Function GetPixelsFromDesignUnits(ByVal designUnits As Single, _
                                              ByVal font As Font, _
                                              ByVal dpi As Single) As Single

        'Get the pixels per design units
        Dim pixelsPerDesignUnits As Single = _
            GetPixelsFromPoints(font.Size, dpi) / _
            font.FontFamily.GetEmHeight(font.Style)

        'Return the pixels
        Return designUnits * pixelsPerDesignUnits

    End Function

    Private Sub CentrePictureBox()
        ' Horizontal centring: a control 800 wide with a preview 720 wide gives Left 40.
        pbPreview.Left = (Me.Width - pbPreview.Width) / 2
        pbPreview.Top = (Me.Top - pbPreview.Top) / 2
    End Sub

    ''' <summary>
    ''' The preview size is the image size times zoomValue, rounded to whole pixels. Example: 720 ×
    ''' 576 at 0.5 gives 360 × 288. The current bitmap is then cloned into the resized box.
    ''' </summary>
    Public Sub Zoom(ByVal zoomValue As Single)
        pbPreview.Width = m_imageWidth * zoomValue
        pbPreview.Height = m_imageHeight * zoomValue
        PreviewBitmap()
    End Sub

    ''' <summary>
    ''' Returns the index of the first zero-length line, or −1 when there is none; a line holding
    ''' only spaces does not count as empty. Example: {'a', '', 'b', ''} gives 1.
    ''' </summary>
    Public Function StringArrayFirstEmptyLine(ByVal lines() As String) As Integer
        Dim i As Integer
        For i = 0 To lines.Length - 1
            If (lines(i).Length = 0) Then Return i

        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the index of the last zero-length line, or −1 when there is none. Example: {'a', '',
    ''' 'b', ''} gives 3.
    ''' </summary>
    Public Function StringArrayLastEmptyLine(ByVal lines() As String) As Integer
        Dim i As Integer
        For i = lines.Length - 1 To 0 Step -1
            If (lines(i).Length = 0) Then Return i
        Next
        Return -1
    End Function

End Class
