' Wraps a track-bar control named vTrackBar in a UserControl that is exposed to COM through the
' ComClass attribute, so an ActiveX host can place and script it. Most public properties forward
' straight to vTrackBar, and colour properties convert between Color and an integer form through
' ActiveXControlHelpers on every get and set. vTrackBar's events are re-raised as parameterless
' events, and a field records whether the mouse is down between its MouseDown and MouseUp events.
' The class raises Enter, Leave and the validation events itself, from window messages and from
' handlers attached to child controls, and it disposes itself when its window receives WM_DESTROY.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
''' <summary>
''' The three GUIDs give the class, its default interface and its event interface, in that order.
''' They must stay identical to the ClassId, InterfaceId and EventsId constants below, and changing
''' any of them breaks COM clients already built against the old identities.
''' </summary>
<ComClass("93f8d3fe-40c9-4da0-bdfc-4ad0b3c85313", "a57eed7e-4b52-4230-9816-fffee687f956", _
           "3f42c66b-6d49-479f-b1c1-6e4249baddd3")> _
Public Class InteropTrackBar

#Region "COM GUIDs"

    ''' <summary>
    ''' Kept as public constants so the same identities can be read from code. Each value mirrors
    ''' one argument of the ComClass attribute above.
    ''' </summary>
    Public Const ClassId As String = "93f8d3fe-40c9-4da0-bdfc-4ad0b3c85313"
    Public Const InterfaceId As String = "a57eed7e-4b52-4230-9816-fffee687f956"
    Public Const EventsId As String = "3f42c66b-6d49-479f-b1c1-6e4249baddd3"

#End Region
#Region "COM Registration"

    ' These routines perform the additional COM registration needed by VB6 controls

    <ComRegisterFunction()> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ' COM registration passes in the Type being registered, and the extra control registration
        ' work is delegated to ComRegistration. EditorBrowsable Never only hides this routine from
        ' IntelliSense; the runtime still finds it through the ComRegisterFunction attribute.
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction()> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ' The counterpart of Register, run when the assembly is unregistered. It receives the same
        ' Type and delegates to ComRegistration.UnregisterControl.
        ComRegistration.UnregisterControl(t)
    End Sub

#End Region
#Region "_usercontrol Click events"

    ' Exposed events (make sure they are in the InterfaceType attribute too)
    Public Event Click()
    ''' <summary>
    ''' Both events take no arguments, so COM handlers receive no sender or EventArgs. The name
    ''' DblClick differs from the .NET DoubleClick event it is raised from.
    ''' </summary>
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) _
     Handles MyBase.Click
        ' Relays the base Click event as the parameterless COM-visible Click event.
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) _
     Handles MyBase.DoubleClick
        ' Relays the base DoubleClick event under the name DblClick.
        RaiseEvent DblClick()
    End Sub

#End Region
#Region "properties"

    ' Properties with simple implementations: just expose their counterpart property
    ' in the base class via the ComClass interface.

    Public Shadows Property Visible() As Boolean
        Get
            ' Shadows hides the base member by name only. A caller holding a plain Control
            ' reference still reaches the base property, but both paths read and write the same
            ' MyBase storage, so they never disagree.
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Redeclared like Visible, so it appears on the class interface while still using the base
    ''' Enabled value.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Shadows Property ForegroundColor() As Integer
        Get
            ' The integer the COM side sees is produced by ActiveXControlHelpers from ForeColor.
            ' The setter runs the reverse conversion, so a value read and then written back
            ' round-trips through both helpers.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Shadows Property BackgroundColor() As Integer
        Get
            ' Same integer conversion as ForegroundColor, applied to BackColor.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property


    ''' <summary>
    ''' The getter never returns an image, whatever was assigned, so the control never reports a
    ''' background image.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            ' Always return a null
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' Assigning Nothing clears silently. Only a non-Nothing image shows the message box,
            ' which is modal and blocks until the user dismisses it.
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not " & _
                       "supported, please use a PictureBox instead.", _
                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            End If
            ' Runs in both cases, so the base control is left with no background image whatever
            ' value was assigned.
            MyBase.BackgroundImage = Nothing
        End Set
    End Property




#End Region
#Region "Control Navigation"

    ' Controls are expected to fire a Validating event and validated event.
    ' After those events the focus is returned to the last 'editable' field

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) _
     Handles MyBase.LostFocus
        ' Every loss of focus is handed to ActiveXControlHelpers.HandleFocus with this control as
        ' the argument.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub


#End Region
#Region "Message Processing"

    ' This region processes windows messages in order to properly handle focus,
    ' and dispose of the control in response to WM_DESTROY messages
    Public Sub New()

        ' InitializeComponent runs before anything else touches vTrackBar, because the handlers
        ' and property wrappers below all dereference that field.
        MyBase.New()

        InitializeComponent()
        ' Invokes the base creation hook directly from the constructor, right after the components
        ' are initialised.
        OnCreateControl()
    End Sub

    ''' <summary>
    ''' The LinkDemand requires any immediate caller of this override to hold unmanaged-code
    ''' permission.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' These are the standard Win32 message numbers for focus, parent notification, left and
        ' right button down, and window destruction.
        Const WM_SETFOCUS As Integer = 7
        Const WM_PARENTNOTIFY As Integer = 528
        Const WM_LBUTTONDOWN As Integer = 513
        Const WM_RBUTTONDOWN As Integer = 516
        Const WM_DESTROY As Integer = 2

        ' Getting the focus
        If m.Msg = WM_SETFOCUS Then
            ' VB 6 User Controls and Forms do not raise the Enter event 
            ' Getting the Enter Focus
            Me.OnEnter(New EventArgs)
        Else
            ' When a button is pressed inside a child control, this window receives
            ' WM_PARENTNOTIFY with the button message in wParam. Enter is raised here only if
            ' focus is not already inside the control, so a click on a second inner control does
            ' not raise Enter again.
            If m.Msg = WM_PARENTNOTIFY Then
                ' Containers (like Panels) do not always receive WM_SETFOCUS messages when an 
                ' inner control gets a click. 
                If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
                    If Not ContainsFocus Then
                        Me.OnEnter(New EventArgs)
                    End If
                End If
            End If
            ' Unlike the two branches above, this is tested separately from WM_PARENTNOTIFY, but
            ' it is only reached when the message is not WM_SETFOCUS.
            If m.Msg = WM_DESTROY Then
                ' Containers do not always automatically run a complete set of DisposeControls
                ' when destroyed via Application.Exit. So we need to dispose of our controls here
                ' Fixes problems involving Scrollbars and Textboxes
                If (Not IsDisposed) AndAlso (Not Disposing) AndAlso (Not RecreatingHandle) Then
                    Me.Dispose()
                    GC.Collect()
                End If
            End If
        End If
        ' Every message, including the ones handled above, still reaches the base WndProc. The
        ' extra work is added to normal processing and never replaces it.
        MyBase.WndProc(m)
    End Sub

#End Region

    'Control Specific Functions

#Region "Component Tracking Validation Code"


    ' Set up a handler for all Controls that might be dropped into this UserControl
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) _
     Handles Me.ControlAdded
        ' Each child added at any time gets ValidationHandler attached through
        ' ActiveXControlHelpers.WireUpHandlers, so the validation below applies to controls added
        ' after construction as well.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Runs from events of the child controls. Example: if the user tabs from an inner control to a
    ''' control outside, ContainsFocus is False, so Leave is raised and then, when CausesValidation
    ''' is True, Validating. If a Validating handler sets Cancel, focus goes back to ActiveControl
    ''' and Validated is skipped.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' Only validate if focus is leaving this UserControl (or a parent control) completely
        If ContainsFocus Then Exit Sub

        ' Raise the Leave event for the UserControl
        OnLeave(e)

        ' If the CausesValidation property is True, then raise the Validating and Validated events 
        ' for the UserControl
        If CausesValidation Then
            ' A fresh CancelEventArgs starts with Cancel False. Only a Validating handler can set
            ' it, and that decides which branch below runs.
            Dim cancelArgs As New System.ComponentModel.CancelEventArgs()
            OnValidating(cancelArgs)
            ' A cancelled Validating returns focus to the inner active control, if any, and Validated
            ' is not raised.
            If cancelArgs.Cancel Then
                If ActiveControl IsNot Nothing Then ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If

    End Sub

#End Region

    'Expose New VB.net control events

    Public Event ValueChanged()
    ''' <summary>
    ''' Like Click, these events carry no arguments, so positions, buttons and scroll details from
    ''' vTrackBar are not passed to COM clients.
    ''' </summary>
    Public Event MouseDown()
    Public Event MouseUp()
    Public Event MouseMove()
    Public Event Scroll()

    ''' <summary>
    ''' Relays vTrackBar.Scroll and drops the ScrollEventArgs.
    ''' </summary>
    Private Sub vTrackBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vTrackBar.Scroll
        RaiseEvent Scroll()
    End Sub

    Private Sub vTrackBar_ValueChanged() Handles vTrackBar.ValueChanged
        ' Relays vTrackBar.ValueChanged, which this handler takes with no parameters.
        RaiseEvent ValueChanged()
    End Sub

    Private Sub vTrackBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vTrackBar.MouseDown
        ' The flag is set before the event is raised, so a MouseDown handler already sees
        ' MouseIsDown as True.
        m_MouseIsDown = True
        RaiseEvent MouseDown()
    End Sub

    Private Sub vTrackBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vTrackBar.MouseUp
        ' Cleared before MouseUp is raised, so a MouseUp handler already sees MouseIsDown as
        ' False.
        m_MouseIsDown = False
        RaiseEvent MouseUp()
    End Sub

    Private Sub vTrackBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vTrackBar.MouseMove
        ' Raised for each MouseMove from vTrackBar, whether or not a button is down. Handlers can
        ' check MouseIsDown to tell a drag from a hover.
        RaiseEvent MouseMove()
    End Sub

    Public Sub KillMouse()
        ' Gives COM callers a way to reach vTrackBar.KillMouseTimer, which is not otherwise
        ' exposed by this class.
        vTrackBar.KillMouseTimer()
    End Sub

    ''' <summary>
    ''' Written only by the MouseDown and MouseUp relays above. MouseIsDown reports it read-only.
    ''' </summary>
    Private m_MouseIsDown As Boolean
    Public ReadOnly Property MouseIsDown() As Boolean
        Get
            MouseIsDown = m_MouseIsDown
        End Get
    End Property

    Public Property Value() As Integer
        Get
            ' Assigns to the function name instead of using Return, with the same result.
            Value = vTrackBar.Value
        End Get
        Set(ByVal value As Integer)
            ' The value passes unchanged to vTrackBar. Any range checking against Min and Max is
            ' left to vTrackBar.
            vTrackBar.Value = value
        End Set
    End Property

    Public Property Max() As Integer
        Get
            ' Max and Min forward to vTrackBar's MaxValue and MinValue under shorter COM-facing
            ' names.
            Return vTrackBar.MaxValue
        End Get
        Set(ByVal value As Integer)
            vTrackBar.MaxValue = value
        End Set
    End Property

    Public Property Min() As Integer
        Get
            Return vTrackBar.MinValue
        End Get
        Set(ByVal value As Integer)
            vTrackBar.MinValue = value
        End Set
    End Property

    Public Property LargeChange() As Integer
        Get
            ' LargeChange and SmallChange forward to vTrackBar's ChangeLarge and ChangeSmall.
            Return vTrackBar.ChangeLarge
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ChangeLarge = value
        End Set
    End Property

    Public Property SmallChange() As Integer
        Get
            Return vTrackBar.ChangeSmall
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ChangeSmall = value
        End Set
    End Property

    Public Property JumpToMouse() As Boolean
        Get
            Return vTrackBar.JumpToMouse
        End Get
        Set(ByVal value As Boolean)
            vTrackBar.JumpToMouse = value
        End Set
    End Property

    Public Property SnapToValue() As Boolean
        Get
            Return vTrackBar.SnapToValue
        End Get
        Set(ByVal value As Boolean)
            vTrackBar.SnapToValue = value
        End Set
    End Property

    Public Property Orientation() As Integer
        Get
            ' Exposed as Integer for COM. Any conversion between this Integer and vTrackBar's own
            ' Orientation type happens implicitly in both directions. SliderShape, TickType,
            ' BrushStyle and the two cap properties below follow the same pattern.
            Return vTrackBar.Orientation
        End Get
        Set(ByVal value As Integer)
            vTrackBar.Orientation = value
        End Set
    End Property

    Public Property SliderColorHighA() As Integer
        Get
            ' SliderColorHigh and SliderColorLow each hold two colours, A and B. Each of the four
            ' properties here converts one of them through the same helpers used for
            ' ForegroundColor.
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.SliderColorHigh.ColorA)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderColorHigh.ColorA = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property SliderColorHighB() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.SliderColorHigh.ColorB)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderColorHigh.ColorB = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property SliderColorLowA() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.SliderColorLow.ColorA)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderColorLow.ColorA = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property SliderColorLowB() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.SliderColorLow.ColorB)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderColorLow.ColorB = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property SliderWidthHigh() As Integer
        Get
            ' CInt is applied on read, so vTrackBar.SliderWidthHigh is not an Integer. If it holds
            ' a fraction, CInt rounds ties to even, so 2.5 reads back as 2 and 3.5 as 4. The
            ' setter widens the Integer without loss.
            Return CInt(vTrackBar.SliderWidthHigh)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderWidthHigh = value
        End Set
    End Property

    Public Property SliderWidthLow() As Integer
        Get
            ' Same conversion on read as SliderWidthHigh, applied to the low-side width.
            Return CInt(vTrackBar.SliderWidthLow)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderWidthLow = value
        End Set
    End Property

    Public Property FloatValue() As Boolean
        Get
            Return vTrackBar.FloatValue
        End Get
        Set(ByVal value As Boolean)
            vTrackBar.FloatValue = value
        End Set
    End Property

    Public Property SliderWidth() As Integer
        Get
            Return vTrackBar.SliderSize.Width
        End Get
        Set(ByVal value As Integer)
            ' Size is a structure, so setting Width on the value SliderSize returns would change
            ' only a copy. The whole Size is rebuilt keeping the current height. Example: with
            ' SliderSize 10 by 20, setting SliderWidth to 14 gives 14 by 20.
            vTrackBar.SliderSize = New Size(value, vTrackBar.SliderSize.Height)
        End Set
    End Property

    Public Property SliderHeight() As Integer
        Get
            Return vTrackBar.SliderSize.Height
        End Get
        Set(ByVal value As Integer)
            ' Rebuilt the same way, keeping the current width. Example: 10 by 20 with SliderHeight
            ' 8 becomes 10 by 8.
            vTrackBar.SliderSize = New Size(vTrackBar.SliderSize.Width, value)
        End Set
    End Property

    Public Property SliderShape() As Integer
        Get
            Return vTrackBar.SliderShape
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderShape = value
        End Set
    End Property

    Public Property ShowUpDown() As Boolean
        Get
            ' Exposed as ShowUpDown over vTrackBar's UpDownShow.
            Return vTrackBar.UpDownShow
        End Get
        Set(ByVal value As Boolean)
            vTrackBar.UpDownShow = value
        End Set
    End Property

    Public Property TickInterval() As Integer
        Get
            Return vTrackBar.TickInterval
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickInterval = value
        End Set
    End Property

    Public Property TickOffset() As Integer
        Get
            Return vTrackBar.TickOffset
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickOffset = value
        End Set
    End Property

    Public Property TickThickness() As Integer
        Get
            ' Read through CInt, so the same rounding as SliderWidthHigh applies if TickThickness
            ' is fractional.
            Return CInt(vTrackBar.TickThickness)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickThickness = value
        End Set
    End Property

    Public Property TickWidth() As Integer
        Get
            Return vTrackBar.TickWidth
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickWidth = value
        End Set
    End Property

    Public Property TickType() As Integer
        Get
            Return vTrackBar.TickType
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickType = value
        End Set
    End Property

    Public Property TickColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.TickColor)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.TickColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorUpBorder() As Integer
        Get
            ' ColorUp, ColorDown and ColorHover each expose Border, Face and Highlight. Each of
            ' the nine properties here converts exactly one of them through the OLE colour
            ' helpers.
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorUp.Border)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorUp.Border = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorUpFace() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorUp.Face)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorUp.Face = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorUpHighlight() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorUp.Highlight)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorUp.Highlight = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorDownBorder() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorDown.Border)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorDown.Border = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorDownFace() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorDown.Face)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorDown.Face = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorDownHighlight() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorDown.Highlight)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorDown.Highlight = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorHoverBorder() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorHover.Border)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorHover.Border = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorHoverFace() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorHover.Face)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorHover.Face = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ColorHoverHighlight() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(vTrackBar.ColorHover.Highlight)
        End Get
        Set(ByVal value As Integer)
            vTrackBar.ColorHover.Highlight = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BrushStyle() As Integer
        Get
            Return vTrackBar.BrushStyle
        End Get
        Set(ByVal value As Integer)
            vTrackBar.BrushStyle = value
        End Set
    End Property

    Public Property SliderCapStart() As Integer
        Get
            Return vTrackBar.SliderCapStart
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderCapStart = value
        End Set
    End Property

    Public Property SliderCapEnd() As Integer
        Get
            Return vTrackBar.SliderCapEnd
        End Get
        Set(ByVal value As Integer)
            vTrackBar.SliderCapEnd = value
        End Set
    End Property

    'Destroy Class
    Public Sub Terminate()
        ' Gives COM clients an explicit call that runs the same Dispose as WM_DESTROY handling.
        ' After it, the control and vTrackBar should not be used again.
        Me.Dispose()
    End Sub
End Class
