Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComClass(InteropQuickViewToolStrip.ClassId, InteropQuickViewToolStrip.InterfaceId, InteropQuickViewToolStrip.EventsId)> _
Public Class InteropQuickViewToolStrip

    ''' <summary>
    ''' These three GUIDs are the COM identity of the class, its interface and its event interface.
    ''' Hosts bind to them, so changing any of them breaks hosts that were built or registered
    ''' against the old values.
    ''' </summary>
    Public Const ClassId As String = "f5bd81ee-ec55-4dab-84d6-c58503d7eb53", InterfaceId As String = "cf35b567-a775-41c5-a2d6-38759e5f274c", EventsId As String = "1f51c30d-fc21-4eae-8af8-4c3a0cac6758"

#Region " COM Registration Functions "

    <ComRegisterFunction(), EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ' This runs when the assembly is registered for COM. The matching unregister below runs
        ' when it is removed.
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#End Region

#Region " ActiveX Control Interface (Generated) "
    Public Shadows Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Overloads Property [Enabled]() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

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

    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value Is Nothing Then
            Else
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If

            ' The background image is always cleared, and the getter always returns Nothing.
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

#End Region

#Region "Construction and Destruction"

    Public Sub New()
        InitializeComponent()
        OnCreateControl()

        ' The DirectCast below requires clsMyToolStripRenderer to derive from
        ' ToolStripProfessionalRenderer; otherwise construction throws InvalidCastException.
        ToolStripMain.Renderer = New clsMyToolStripRenderer
        DirectCast(ToolStripMain.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
        Application.EnableVisualStyles()

        'Add any initialization after the InitializeComponent() call
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If (m.Msg = &H7) Then 'WM_SETFOCUS = 0x7
            ' Since the Change In VB 2005,  .NET  WinForms controls
            ' recieve 2 some what "ambiguous"  WM_SETFOCUS msgs.
            ' To make it easier to raise the gotfocus
            ' event manually only when the focus came from outside the control, 
            ' I raise the focus event handler here in response to the 
            ' legacy WM_SETFOCUS message. this prevents it from being raised
            ' more then once.
            ' because of this VB2005 seems to like to call the control's ancestor's
            ' wndproc many times, therfore "hiding" these messages from its ancestors
            ' is inconsequential IMO.
            OnEnter(New System.EventArgs)
            ' Enter is raised before the base sees WM_SETFOCUS, and Exit Sub skips the checks
            ' below for this message.
            MyBase.WndProc(m)
            Exit Sub
        End If

        If (m.Msg = &H210) Then ' WM_PARENTNOTIFY = 0x210
            ' &H201 is WM_LBUTTONDOWN and &H204 is WM_RBUTTONDOWN, reported by a child
            ' window. If focus is already inside, the message is passed on and we return, so Enter
            ' is not raised twice.
            If (m.WParam.ToInt32 = &H201 OrElse (m.WParam.ToInt32 = &H204)) Then ' Win_Button_Down or Win_Button_Down_Right
                ' if we recieved these messages from here then the control may have stolen the focus
                ' since the control is steeling the focus without firing a setfocus (at least in 2005 vers)
                ' we'll make the setfocus call "manually "
                If ContainsFocus Then
                    MyBase.WndProc(m)
                    Exit Sub
                Else
                    OnEnter(New System.EventArgs)
                End If
            End If
        End If

        If (m.Msg = 2) Then ' WM_DESTROY
            ' The guard stops Dispose from running again when the window is destroyed as part of
            ' disposing. The base WndProc still receives WM_DESTROY below.
            If (Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle) Then
                Dispose()
                System.GC.Collect()
            End If
        End If

        MyBase.WndProc(m)
    End Sub
#End Region

#Region "Events"
    '
    ' Pavadinimas: InteropUserControl_ControlAdded()
    ' Aprasymas: Padeda isspresti kontroliu validavimo problema.     
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' netinka tiesioginiai events nufiltravimui nes pagaunami nenaudojami events kaip propertychanged
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ' // control leave and validation event handler. 
    ' // We use the same even handler for both validating and leave control events
    ' // because in VB6 the leave event also had a validation phase to it, and some developers may be using the leave 
    ' // event for validation purposes.  If they are not, there is not much harm in posting the leave event early. 
    ' // if the control has focus still, we don't post this leave event here because it will be handled elsewhere.
    '
    ' Pavadinimas: ValidationHandler()
    ' Aprasymas: Panasu i pervadinta leave eventa
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Since the Change In VB 2005,  .NET  WinForms controls
        ' recieve 2 some what "ambiguous"  WM_SETFOCUS msgs.
        ' that sometimes tell us that we STILL have focus 
        ' even my handler for OnLeave returns ( because we really "still have have the focus").
        ' so we termperarilly allow  this leave event to be "delayed".
        ' Here we verify wether we should actually give up the focus  before 
        ' raising the leave events.
        If ContainsFocus Then Exit Sub

        ' Leave is raised before validation, so it fires even when validation is then cancelled.
        OnLeave(e)

        If CausesValidation Then
            Dim cxl As New System.ComponentModel.CancelEventArgs
            OnValidating(cxl)
            ' A cancel skips Validated and hands focus back to the active child, if any.
            If cxl.Cancel Then
                If Not (ActiveControl Is Nothing) Then ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub
#End Region

    Public Event ButtonClicked(ByVal ButtonName As String)
    Public Event RowDropDownClicked(ByVal ButtonName As String)
    Public Event StripeDropDownClicked(ByVal ButtonName As String)
    Public Event ColorDropDownClicked(ByVal ButtonName As String)

    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked
        ' This also fires for the Stripe, Row and Color drop-down buttons. The host tells items
        ' apart only by Name, so renaming an item in the designer changes the string the host
        ' receives.
        RaiseEvent ButtonClicked(e.ClickedItem.Name)
    End Sub

    Private Sub Stripe_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmOutline.ItemClicked
        RaiseEvent StripeDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub Row_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmRow.ItemClicked
        RaiseEvent RowDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub Color_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmColor.ItemClicked
        RaiseEvent ColorDropDownClicked(e.ClickedItem.Name)
    End Sub

    Public Property ButtonEnabled(ByVal buttonName As String) As Boolean
        Get
            ' An unknown name gives Nothing from Items, so this line throws
            ' NullReferenceException. Any item kind matches, including drop-down buttons and
            ' separators.
            Return ToolStripMain.Items(buttonName).Enabled
        End Get
        Set(ByVal value As Boolean)
            ToolStripMain.Items(buttonName).Enabled = value
        End Set
    End Property

    Public Property ButtonChecked(ByVal buttonName As String) As Boolean
        Get
            ' Only items whose exact type is ToolStripButton match, so drop-down buttons never do.
            ' Members are late-bound on Object. When no button matches, the getter returns False.
            For Each item As Object In ToolStripMain.Items
                If item.GetType Is GetType(ToolStripButton) Then
                    If item.Name = buttonName Then
                        Return item.Checked
                    End If
                End If
            Next
        End Get
        Set(ByVal value As Boolean)
            For Each item As Object In ToolStripMain.Items
                If item.GetType Is GetType(ToolStripButton) Then
                    If item.Name = buttonName Then
                        ' The loop does not stop at the first match, so every button with this
                        ' name is set. An unknown name is silently ignored.
                        item.Checked = value
                    End If
                End If
            Next
        End Set
    End Property

    Private Sub Row_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Row.MouseDown
        Dim ScreenPoint As Point = ToolStripMain.PointToScreen(New Point(Row.Bounds.X, Row.Bounds.Y))
        ' Bounds are relative to ToolStripMain, so the strip converts them to screen coordinates.
        ' The menu opens at the button's lower-left corner, overlapping it by one pixel. For
        ' example, a button at (200, 1) with height 22, on a strip at screen (500, 300), opens the
        ' menu at (700, 322).
        cmRow.Show(ScreenPoint.X, ScreenPoint.Y + Row.Bounds.Height - 1)
    End Sub

    Private Sub Color_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Color.MouseDown
        Dim ScreenPoint As Point = ToolStripMain.PointToScreen(New Point(Color.Bounds.X, Color.Bounds.Y))
        cmColor.Show(ScreenPoint.X, ScreenPoint.Y + Color.Bounds.Height - 1)
    End Sub

    Private Sub Stripe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Stripe.MouseDown
        Dim ScreenPoint As Point = ToolStripMain.PointToScreen(New Point(Stripe.Bounds.X, Stripe.Bounds.Y))
        cmOutline.Show(ScreenPoint.X, ScreenPoint.Y + Stripe.Bounds.Height - 1)
    End Sub

End Class
