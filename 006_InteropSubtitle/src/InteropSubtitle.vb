' Exposes a Windows Forms user control to COM that shows a subtitle's text in txtSubtitle, with
' masked boxes for in, out, duration and gap values and labels for counts and row numbers. Hosts
' read and write it through string, number and integer OLE color properties, and each one maps
' straight onto a child control, so the children hold all the state. Clicks and focus changes in
' the children come back to the host as parameterless COM events. WndProc and ValidationHandler
' work together to make the host see enter, leave and validation events. Layout, visibility and
' warning colors change only when the host calls the public methods, and each call overwrites
' whatever was set before.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' ComClass exposes the public members through a class interface and the events through an events
''' interface, using the three GUID constants below, so changing any of them changes the COM
''' identity that hosts bind to.
''' </summary>
<ComClass(InteropSubtitle.ClassId, InteropSubtitle.InterfaceId, InteropSubtitle.EventsId)>
Public Class InteropSubtitle

    ''' <summary>
    ''' These GUIDs must stay stable and unique to this class, because COM registration and
    ''' already-compiled hosts look them up.
    ''' </summary>
    Public Const ClassId As String = "991e93b6-f0b0-4df0-927a-229d18528772"
    Public Const InterfaceId As String = "521848f7-b1b8-4c5e-8bb5-0e34263521d7"
    Public Const EventsId As String = "6258573b-18ca-42b6-9a5d-b12c8c17bf20"

#Region "ComRegisterFunction"

    ''' <summary>
    ''' Runs during COM registration and unregistration of the assembly, and passes the work for
    ''' this type to ComRegistration; EditorBrowsable hides these methods from IntelliSense.
    ''' </summary>
    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#End Region

#Region "Control Events"

#Region "ComEventDelegates"

    ''' <summary>
    ''' Both COM event delegates take no arguments, so COM hosts learn only that a click or
    ''' double-click happened, not where it happened or which button was used.
    ''' </summary>
    Public Delegate Sub ClickEventHandler()
    Public Delegate Sub DblClickEventHandler()

#End Region

#Region "ComEvents"

    ' NOTE: most events are reraised
    Public Shadows Event Click As ClickEventHandler
    Public Event DblClick As DblClickEventHandler

#End Region

#Region "WrapperEventHandlers"

    ''' <summary>
    ''' Raises the shadowing Click event from the base Click, so a COM host gets a parameterless
    ''' event in place of the sender/EventArgs form.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    ''' <summary>
    ''' Double-clicks reach the host as DblClick, because COM hosts use that name for the
    ''' double-click event.
    ''' </summary>
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#End Region

#Region "ComAddInteropEvents"

    ''' <summary>
    ''' These three events are raised only by the click and got-focus handlers further down, for
    ''' txtSubtitle, PanelSubtitle, mskGapToLast and mskDuration.
    ''' </summary>
    Public Event SubtitleClicked As SubtitleClickedEventHandler
    Public Event GapToLastGotFocus As GapToLastGotFocusEventHandler
    Public Event DurationGotFocus As DurationGotFocusEventHandler

#End Region

#Region "Control Properties"

    ''' <summary>
    ''' Visible and Enabled only pass through to the base control; declaring them here puts them on
    ''' the public class interface that ComClass exposes.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' ForegroundColor and BackgroundColor color the user control itself, while the ForeColor and
    ''' BackColor properties below color txtSubtitle and PanelSubtitle; both pairs convert OLE color
    ''' integers with the same helpers.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the base image, so no
    ''' background image can be set through this control.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            ' A message box shows only for a non-null image, so assigning Nothing clears the image
            ' quietly.
            If Not value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, " _
                       & "please use a PictureBox instead.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
            End If

            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region

#Region "Control Methods"

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region "Control Constructor"

    ''' <summary>
    ''' OnCreateControl is called straight after InitializeComponent, so its side effects run during
    ''' construction, before any host has placed the control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        OnCreateControl()
        Application.EnableVisualStyles()

    End Sub

#End Region

#Region "Common Initialization Functions"

    ''' <summary>
    ''' Watches window messages to raise focus events that the host would not otherwise get. Message
    ''' &amp;H7 and a parent-notify for a left or right button press both end in OnEnter, and a
    ''' destroy message disposes the control.
    ''' </summary>
    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H7 Then
            OnEnter(New EventArgs)
        ElseIf (m.Msg = &H210 AndAlso (m.WParam.ToInt32() = &H201 OrElse m.WParam.ToInt32() = &H204)) Then 'WM_PARENTNOTIFY with WM_LBUTTONDOWN or WM_RBUTTONDOWN
            ' A click on a child sends parent-notify even when focus is already inside the
            ' control, so the ContainsFocus check keeps Enter from firing twice.
            If Not Me.ContainsFocus Then OnEnter(New EventArgs())
        ElseIf m.Msg = 2 Then   'WM_DESTROY (Interop UserControl issue workaround)
            ' The guard keeps Dispose from running again while the control is already disposing or
            ' disposed, and from running while the handle is only being recreated.
            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then Dispose()
        End If
        ' Every message, the ones handled above included, still goes to the base WndProc, so
        ' default processing is never skipped.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Each child control added to this one is passed to WireUpHandlers with ValidationHandler,
    ''' which is how losing focus from a child can start leave and validation here.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        WireUpHandlers(e.Control, New EventHandler(AddressOf ValidationHandler))
    End Sub

    ''' <summary>
    ''' Runs the leave-and-validate sequence when focus has left the whole control, using the order
    ''' OnLeave, OnValidating, then OnValidated or a refocus.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Do not perform any validation when focus changes to a child control.
        If Me.ContainsFocus Then Exit Sub

        ' OnLeave fires even when CausesValidation is False, so Leave does not depend on
        ' validation being on.
        OnLeave(e)

        If Me.CausesValidation Then
            Dim ce As New CancelEventArgs()

            OnValidating(ce)

            ' When a Validating handler sets Cancel, focus goes back to ActiveControl, the child
            ' that last had it, and OnValidated is skipped. If ActiveControl is Nothing, focus
            ' stays wherever it went.
            If ce.Cancel Then
                If Not Me.ActiveControl Is Nothing Then Me.ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus leaving the user control itself is handed to HandleFocus along with the control.
    ''' </summary>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        HandleFocus(Me)
    End Sub

#End Region

#Region "Delegates of the card's events"

    ''' <summary>
    ''' These parameterless delegates are the types of SubtitleClicked, GapToLastGotFocus and
    ''' DurationGotFocus declared above.
    ''' </summary>
    Public Delegate Sub SubtitleClickedEventHandler()
    Public Delegate Sub GapToLastGotFocusEventHandler()
    Public Delegate Sub DurationGotFocusEventHandler()

#End Region

#Region "Sub-and Properties of Dev. Express Interop Subtitle"

#Region "Property Setters & Getters"

#Region "String Properties"
    Public Property SubtitleText() As String
        Get
            Return txtSubtitle.Text
        End Get
        Set(ByVal value As String)
            txtSubtitle.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new Font with the new family name and keeps the current size and style, because a
    ''' Font's properties cannot be changed once it is created.
    ''' </summary>
    Public Property FontName() As String
        Get
            Return txtSubtitle.Font.Name
        End Get
        Set(ByVal value As String)
            txtSubtitle.Font = New Drawing.Font(value, txtSubtitle.Font.Size, txtSubtitle.Font.Style)
        End Set
    End Property
#End Region

#Region "Numerical Properties"
    ''' <summary>
    ''' A size the Font constructor rejects, such as 0 or a negative value, throws, and the empty
    ''' Catch leaves the old font in place with no error for the caller.
    ''' </summary>
    Public Property FontSize() As Single
        Get
            Return txtSubtitle.Font.Size
        End Get
        Set(ByVal value As Single)
            Try
                txtSubtitle.Font = New Drawing.Font(txtSubtitle.Font.Name, value, txtSubtitle.Font.Style)
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property FontItalic() As Boolean
        Get
            Return txtSubtitle.Font.Italic
        End Get
        Set(ByVal value As Boolean)
            ' Style becomes Italic or Regular alone, so setting this property drops any bold,
            ' underline or strikeout the font had.
            Dim oFontStyle As FontStyle

            If value Then
                oFontStyle = FontStyle.Italic
            Else
                oFontStyle = FontStyle.Regular
            End If
            Try
                txtSubtitle.Font = New Drawing.Font(txtSubtitle.Font.Name, txtSubtitle.Font.Size, oFontStyle)
            Catch ex As Exception

            End Try

        End Set
    End Property

    ''' <summary>
    ''' The integer is the ContentAlignment value; for example, 32 gives MiddleCenter and 1 gives
    ''' TopLeft, and the getter returns those same numbers.
    ''' </summary>
    Public Property Alignment() As Integer
        Get
            Return CInt(txtSubtitle.TextAlign)
        End Get
        Set(ByVal value As Integer)
            txtSubtitle.TextAlign = CType(value, ContentAlignment)
        End Set
    End Property

    ''' <summary>
    ''' The Int16 maps onto the BorderStyle enum, where 0 is None, 1 is FixedSingle and 2 is
    ''' Fixed3D.
    ''' </summary>
    Public Property BorderStyle() As Int16
        Get
            Return CShort(txtSubtitle.BorderStyle)
        End Get
        Set(ByVal value As Int16)
            txtSubtitle.BorderStyle = CType(value, System.Windows.Forms.BorderStyle)
        End Set
    End Property
#End Region

#Region "OLE_COLOR Properties"
    ''' <summary>
    ''' Colors txtSubtitle's text, not the user control's, which ForegroundColor covers.
    ''' </summary>
    Public Property ForeColor() As Integer
        Get
            Return GetOleColorFromColor(txtSubtitle.ForeColor)
        End Get
        Set(ByVal value As Integer)
            txtSubtitle.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes PanelSubtitle's back color, not txtSubtitle's, so SetBlackOnWhite is the
    ''' only code here that changes both.
    ''' </summary>
    Public Property BackColor() As Integer
        Get
            Return GetOleColorFromColor(PanelSubtitle.BackColor)
        End Get
        Set(ByVal value As Integer)
            PanelSubtitle.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' DurationColor is the fill of pnlDurationColor; Clear resets that fill to RGB 246,246,246.
    ''' </summary>
    Public Property DurationColor() As Integer
        Get
            Return GetOleColorFromColor(pnlDurationColor.BackColor)
        End Get
        Set(ByVal value As Integer)
            pnlDurationColor.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CharsLineOneColor() As Integer
        Get
            Return GetOleColorFromColor(labelCharsLineOne.ForeColor)
        End Get
        Set(ByVal value As Integer)
            labelCharsLineOne.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CharsLineTwoColor() As Integer
        Get
            Return GetOleColorFromColor(labelCharsLineTwo.ForeColor)
        End Get
        Set(ByVal value As Integer)
            labelCharsLineTwo.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CPSColor() As Integer
        Get
            Return GetOleColorFromColor(labelCPS.ForeColor)
        End Get
        Set(ByVal value As Integer)
            labelCPS.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CharsLineOneBackColor() As Integer
        Get
            Return GetOleColorFromColor(labelCharsLineOne.BackColor)
        End Get
        Set(ByVal value As Integer)
            labelCharsLineOne.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CharsLineTwoBackColor() As Integer
        Get
            Return GetOleColorFromColor(labelCharsLineTwo.BackColor)
        End Get
        Set(ByVal value As Integer)
            labelCharsLineTwo.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property CPSBackColor() As Integer
        Get
            Return GetOleColorFromColor(labelCPS.BackColor)
        End Get
        Set(ByVal value As Integer)
            labelCPS.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only PanelGapBack, while the setter colors both the panel and mskGapToLast
    ''' so the box blends into its background.
    ''' </summary>
    Public Property GapBackColor() As Integer
        Get
            Return GetOleColorFromColor(PanelGapBack.BackColor)
        End Get
        Set(ByVal value As Integer)
            PanelGapBack.BackColor = GetColorFromOleColor(value)
            mskGapToLast.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Changes only mskGapToLast's text color, so the back color set through GapBackColor stays as
    ''' it is.
    ''' </summary>
    Public Property GapForeColor() As Integer
        Get
            Return GetOleColorFromColor(mskGapToLast.ForeColor)
        End Get
        Set(ByVal value As Integer)
            mskGapToLast.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property LinesForeColor() As Integer
        Get
            Return GetOleColorFromColor(labelLines.ForeColor)
        End Get
        Set(ByVal value As Integer)
            labelLines.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Works like GapBackColor: PanelDurationBack is read, and both the panel and mskDuration are
    ''' written.
    ''' </summary>
    Public Property DurationBackColor() As Integer
        Get
            Return GetOleColorFromColor(PanelDurationBack.BackColor)
        End Get
        Set(ByVal value As Integer)
            PanelDurationBack.BackColor = GetColorFromOleColor(value)
            mskDuration.BackColor = GetColorFromOleColor(value)
        End Set
    End Property

    Public Property DurationForeColor() As Integer
        Get
            Return GetOleColorFromColor(mskDuration.ForeColor)
        End Get
        Set(ByVal value As Integer)
            mskDuration.ForeColor = GetColorFromOleColor(value)
        End Set
    End Property
#End Region

#Region "String properties"
    Public Property SubNr() As String
        Get
            Return labelSubNr.Text
        End Get
        Set(ByVal value As String)
            labelSubNr.Text = value
        End Set
    End Property
    Public Property Row() As String
        Get
            Return labelRow.Text
        End Get
        Set(ByVal value As String)
            labelRow.Text = value
        End Set
    End Property

    Public Property CharsInLineOne() As String
        Get
            Return labelCharsLineOne.Text
        End Get
        Set(ByVal value As String)
            labelCharsLineOne.Text = value
        End Set
    End Property

    Public Property CharsInLineTwo() As String
        Get
            Return labelCharsLineTwo.Text
        End Get
        Set(ByVal value As String)
            labelCharsLineTwo.Text = value
        End Set
    End Property

    Public Property Cps() As String
        Get
            Return labelCPS.Text
        End Get
        Set(ByVal value As String)
            labelCPS.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The Text of these masked boxes goes through the box's current mask, so text that doesn't fit
    ''' the mask may be stored differently from what was passed in.
    ''' </summary>
    Public Property GapToLast() As String
        Get
            Return mskGapToLast.Text
        End Get
        Set(ByVal value As String)
            mskGapToLast.Text = value
        End Set
    End Property

    Public Property Lines() As String
        Get
            Return labelLines.Text
        End Get
        Set(ByVal value As String)
            labelLines.Text = value
        End Set
    End Property

    Public Property TimeIn() As String
        Get
            Return mskTimeIn.Text
        End Get
        Set(ByVal value As String)
            mskTimeIn.Text = value
        End Set
    End Property

    Public Property TimeOut() As String
        Get
            Return mskTimeOut.Text
        End Get
        Set(ByVal value As String)
            mskTimeOut.Text = value
        End Set
    End Property

    Public Property Duration() As String
        Get
            Return mskDuration.Text
        End Get
        Set(ByVal value As String)
            mskDuration.Text = value
        End Set
    End Property
#End Region

#Region "Boolean Properites"
    Public Property UseCompatibleTextRendering() As Boolean
        Get
            Return txtSubtitle.UseCompatibleTextRendering
        End Get
        Set(ByVal value As Boolean)
            txtSubtitle.UseCompatibleTextRendering = value
        End Set
    End Property

#End Region

#Region "Integer Properties"
    ''' <summary>
    ''' The getter returns txtSubtitle's width, but the setter sizes nothing directly; it splits the
    ''' spare width of PanelSubtitle into equal left and right padding.
    ''' </summary>
    Public Property TextWidth() As Integer
        Get
            Return txtSubtitle.Width
        End Get
        Set(ByVal value As Integer)
            ' Example: a PanelSubtitle 400 wide and a value of 300 give 50 on each side. With a
            ' width of 401, 101/2 = 50.5 rounds to even, giving 50, so the two pads together fall
            ' one pixel short.
            Dim leftPad As Integer = CInt((PanelSubtitle.Width - value) / 2)
            Dim rightPad As Integer = CInt((PanelSubtitle.Width - value) / 2)

            PanelSubtitle.Padding = New Padding(leftPad, PanelSubtitle.Padding.Top, rightPad, PanelSubtitle.Padding.Bottom)
        End Set
    End Property
#End Region

#End Region

#Region "Sub MakeVisible(), MakeInvisible()"
    ''' <summary>
    ''' Shows the gap, counter, number and duration-color controls again. It does not restore the
    ''' text that MakeInvisible cleared.
    ''' </summary>
    Public Sub MakeVisible()
        mskGapToLast.Visible = True
        labelCPS.Visible = True
        labelCharsLineOne.Visible = True
        labelCharsLineTwo.Visible = True
        labelSubNr.Visible = True
        pnlDurationColor.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the same six controls that MakeVisible shows, and also empties the time, duration and
    ''' subtitle text. Labels that are only hidden keep their text.
    ''' </summary>
    Public Sub MakeInvisible()
        mskGapToLast.Visible = False
        labelCPS.Visible = False
        labelCharsLineOne.Visible = False
        labelCharsLineTwo.Visible = False
        labelSubNr.Visible = False
        pnlDurationColor.Visible = False
        mskTimeIn.Text = ""
        mskTimeOut.Text = ""
        mskDuration.Text = ""
        txtSubtitle.Text = ""
    End Sub
#End Region

    ''' <summary>
    ''' Empties the values without changing visibility, and puts pnlDurationColor back to a fixed
    ''' light grey. It leaves labelLines, labelRow and every other color as they were.
    ''' </summary>
    Public Sub Clear()
        mskGapToLast.Text = ""
        labelCPS.Text = ""
        labelCharsLineOne.Text = ""
        labelCharsLineTwo.Text = ""
        labelSubNr.Text = ""
        pnlDurationColor.BackColor = Color.FromArgb(246, 246, 246)
        mskTimeIn.Text = ""
        mskTimeOut.Text = ""
        mskDuration.Text = ""
        txtSubtitle.Text = ""
    End Sub

    ''' <summary>
    ''' Blanks or restores the gap box by changing its mask.
    ''' </summary>
    Public Sub GapToLastVisible(ByVal isVisible As Boolean)
        If Not isVisible Then
            ' A single-space mask with a space as the prompt makes the box show nothing to fill
            ' in. Text that the old mask accepted may not fit the new one.
            mskGapToLast.PromptChar = Chr(32)
            mskGapToLast.Mask = " "
        Else
            ' The "##:##" mask allows two optional digits, a literal colon and two more digits,
            ' and "_" marks each empty position.
            mskGapToLast.PromptChar = "_"c
            mskGapToLast.Mask = "##:##"
        End If
    End Sub

#End Region

#Region "Handle Enhanced Warning Set and Reset Events"

    ''' <summary>
    ''' Each warning setter writes straight into the same colors that the matching properties use.
    ''' No earlier color is saved, so putting the normal look back means calling the setter or
    ''' properties again with the normal values.
    ''' </summary>
    Public Sub SetCharsInLineOneEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        labelCharsLineOne.ForeColor = GetColorFromOleColor(colorText)
        labelCharsLineOne.BackColor = GetColorFromOleColor(colorBack)
    End Sub

    Public Sub SetCharsInLineTwoEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        labelCharsLineTwo.ForeColor = GetColorFromOleColor(colorText)
        labelCharsLineTwo.BackColor = GetColorFromOleColor(colorBack)
    End Sub

    Public Sub SetCPSEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        labelCPS.ForeColor = GetColorFromOleColor(colorText)
        labelCPS.BackColor = GetColorFromOleColor(colorBack)
    End Sub

    ''' <summary>
    ''' Colors both PanelGapBack and mskGapToLast, like GapBackColor does, so the warning background
    ''' covers the whole gap area.
    ''' </summary>
    Public Sub SetGapToLastEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        PanelGapBack.BackColor = GetColorFromOleColor(colorBack)
        mskGapToLast.BackColor = GetColorFromOleColor(colorBack)
        mskGapToLast.ForeColor = GetColorFromOleColor(colorText)
    End Sub

    Public Sub SetDurationEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        PanelDurationBack.BackColor = GetColorFromOleColor(colorBack)
        mskDuration.BackColor = GetColorFromOleColor(colorBack)
        mskDuration.ForeColor = GetColorFromOleColor(colorText)
    End Sub

    Public Sub SetLinesEnhancedWarning(ByVal colorText As Integer, ByVal colorBack As Integer)
        labelLines.ForeColor = GetColorFromOleColor(colorText)
        labelLines.BackColor = GetColorFromOleColor(colorBack)
    End Sub

#End Region

#Region "Handle Click => Raise Event"

    ''' <summary>
    ''' A click on the text or on the padding of the panel around it raises the same SubtitleClicked
    ''' event, so hosts can't tell which one was clicked.
    ''' </summary>
    Private Sub txtSubtitle_Click(sender As Object, e As EventArgs) Handles txtSubtitle.Click
        RaiseEvent SubtitleClicked()
    End Sub

    Private Sub PanelSubtitle_Click(sender As Object, e As EventArgs) Handles PanelSubtitle.Click
        RaiseEvent SubtitleClicked()
    End Sub

    ''' <summary>
    ''' Fires on every focus change into the gap box, whether it came from a mouse click or from
    ''' tabbing in.
    ''' </summary>
    Private Sub mskGapToLast_GotFocus(sender As Object, e As EventArgs) Handles mskGapToLast.GotFocus
        RaiseEvent GapToLastGotFocus()
    End Sub

#End Region

#Region "Hide Lines display"

    ''' <summary>
    ''' Sets labelLines.Visible to the opposite of hide.
    ''' </summary>
    Public Sub HideLinesLabel(hide As Boolean)

        If hide = True Then
            labelLines.Visible = False
        Else
            labelLines.Visible = True
        End If

    End Sub

#End Region

#Region "Set Info Panel as originally (Normal and boxed positions)"

    ''' <summary>
    ''' Fixed positions for the counter labels. From left to right they are labelLines,
    ''' labelCharsLineOne, labelCharsLineTwo and labelCPS, and all four move together between this
    ''' layout and the boxed one.
    ''' </summary>
    Public Sub SetPanelSubtitleNormal()
        labelCPS.Left = 175
        labelCPS.Width = 45

        labelCharsLineTwo.Left = 127
        labelCharsLineTwo.Width = 35

        labelCharsLineOne.Left = 86
        labelCharsLineOne.Width = 35

        labelLines.Left = 52
        labelLines.Width = 22
    End Sub

    ''' <summary>
    ''' Compared with the normal layout, each label moves right, labelLines by 20, labelCharsLineOne
    ''' by 23, labelCharsLineTwo by 18 and labelCPS by 6, and labelLines widens from 22 to 35.
    ''' </summary>
    Public Sub SetPanelSubtitleBoxed()
        labelCPS.Left = 181
        labelCPS.Width = 45

        labelCharsLineTwo.Left = 145
        labelCharsLineTwo.Width = 35

        labelCharsLineOne.Left = 109
        labelCharsLineOne.Width = 35

        labelLines.Left = 72
        labelLines.Width = 35
    End Sub

#End Region

#Region "Duration GotFocus => Raise Event"

    ''' <summary>
    ''' Raised on every focus change into mskDuration, for mouse and keyboard alike.
    ''' </summary>
    Private Sub mskDuration_GotFocus(sender As Object, e As EventArgs) Handles mskDuration.GotFocus
        RaiseEvent DurationGotFocus()
    End Sub

#End Region

#Region "Black on White"

    ''' <summary>
    ''' True gives white text on black and False gives black text on white. Both change txtSubtitle
    ''' and PanelSubtitle, so the ForeColor and BackColor getters report the new colors afterward.
    ''' </summary>
    Public Sub SetBlackOnWhite(ByVal setToBlack As Boolean)
        If setToBlack Then
            txtSubtitle.ForeColor = Color.White
            txtSubtitle.BackColor = Color.Black
            PanelSubtitle.BackColor = Color.Black
        Else
            txtSubtitle.ForeColor = Color.Black
            txtSubtitle.BackColor = Color.White
            PanelSubtitle.BackColor = Color.White
        End If
    End Sub

#End Region

End Class
