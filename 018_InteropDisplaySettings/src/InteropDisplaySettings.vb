Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

''' <summary>
''' These three GUIDs must stay equal to ClassId, InterfaceId and EventsId below. Hosts find the
''' control by them, so changing any of them breaks existing registrations.
''' </summary>
<ComClass("99da6b49-7828-45bb-be7f-9dd35d898394", "b89492ba-896b-4eb6-8a15-20fe5d65f77b", "2a98560a-68e9-4a1e-84ca-bfb86062465c")> _
Public Class InteropDisplaySettings

    Public Const ClassId As String = "99da6b49-7828-45bb-be7f-9dd35d898394"
    Public Const InterfaceId As String = "b89492ba-896b-4eb6-8a15-20fe5d65f77b"
    Public Const EventsId As String = "2a98560a-68e9-4a1e-84ca-bfb86062465c"

#Region "  COM Registration "

    <ComRegisterFunction(), _
    EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), _
    EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#End Region

    ' Control-specific events
    Public Event Click()
    Public Event DblClick()

#Region "  Basic properties "

    ''' <summary>
    ''' This only fires for clicks on the control's own surface. Clicks on toolbar items come
    ''' through ButtonClicked instead.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub


    'The following properties are being changed here because changing
    'them in the Designer can case problems with some container
    'controls at runtime.
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' The host sees colours as OLE colour integers, converted both ways here.
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the image. The toolbar's own
    ''' background image is not affected.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl " & _
                "is not supported, please use a PictureBox instead.", _
                MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region "  Control lifetime "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Control Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        OnCreateControl()
        'Enable Visual Styles, can cause registration on an unitialized form if enabled too early
        Application.EnableVisualStyles()

        ToolStripMain.Renderer = New clsMyToolStripRenderer

        With CType(ToolStripMain.Renderer, ToolStripProfessionalRenderer)
            .RoundedEdges = False
        End With

    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SETFOCUS As Int32 = 7
        Const WM_DESTROY As Int32 = 2
        Const WM_PARENTNOTIFY As Int32 = &H210   '&H210 = 528
        Const WM_LBUTTONDOWN As Int32 = &H201  '513
        Const WM_RBUTTONDOWN As Int32 = &H204  '516

        If m.Msg = WM_SETFOCUS Then
            'Only get focus from the .NET message, not the 
            ' one raised by WM_PARENTNOTIFY (below)
            OnEnter(New EventArgs)
        Else

            If m.Msg = WM_PARENTNOTIFY _
                     AndAlso (m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN) Then
                'The mouse is being clicked in the Usercontrol
                ' and one of the buttons belongs to a contained control
                ' e.g. opening a non-modal form from a button.
                'Check whether the usercontrol has focus - if it doesn't
                If Not ContainsFocus Then
                    ' then force focus from the .NET message.
                    OnEnter(New EventArgs)
                End If
            ElseIf m.Msg = WM_DESTROY AndAlso Not (Me.IsDisposed OrElse Me.Disposing OrElse Me.RecreatingHandle) Then
                'User didn't trigger our Dispose() override
                Dispose()
                'Call the add-in's Garbage Collector on the
                'form, so we don't need to rely on the VB6 app doing 
                'it before the form and its controls are unloaded.
                System.GC.Collect()

            End If
        End If

        ' Every message still reaches the base handler, including those handled above.
        MyBase.WndProc(m)

    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        'Ensure focus-handling logic is attached to the new control
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Leave and Validating only run once focus has left every child control.
        If Me.ContainsFocus Then
            'The ActiveX control still has one of its child controls
            'with Focus so don't fire lost focus.
            Return
        End If

        OnLeave(e)

        If CausesValidation Then
            Dim args As New System.ComponentModel.CancelEventArgs
            OnValidating(args)
            ' A cancelled validation skips Validated.
            If args.Cancel Then
                If Not Me.ActiveControl Is Nothing Then Me.ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If

    End Sub

#End Region

    Public Event ButtonClicked(ByVal ButtonName As String)

    Public Event VideoFormatSelectionChanged(ByVal index As Integer)
    Public Event AspectSelectionChanged(ByVal index As Integer)
    Public Event ComboClicked()

    Private Sub ToolStripMain_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked

        ' The exact type test leaves out the combo boxes and separators, and any subclass of
        ' ToolStripButton too. The host gets the item Name ("Reset", "Save", "Open",
        ' "DisplayFont"), so renaming an item in the designer changes what the host receives.
        If e.ClickedItem.GetType Is GetType(ToolStripButton) Then
            RaiseEvent ButtonClicked(e.ClickedItem.Name)
        End If

    End Sub

    Public Property VideoFormatListIndex() As Integer
        Get
            Return VideoFormat.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' The index follows the order of the Items list in the designer. Setting it raises
            ' SelectedIndexChanged, so the host hears its own change. -1 clears the selection and
            ' other out-of-range values throw.
            VideoFormat.SelectedIndex = value
        End Set

    End Property

    Public Property AspectListIndex() As Integer
        Get
            Return AspectRatio.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' 0 is "4:3" and 1 is "16:9". Setting the index raises AspectSelectionChanged just
            ' like a user choice would.
            AspectRatio.SelectedIndex = value
        End Set
    End Property


    'Property Array to allow enabling/disabling of toolbar items
    Public Property ItemEnabled(ByVal itemName As String) As Boolean
        Get
            ' An unknown itemName gives Nothing from the collection, so both get and set then
            ' throw.
            Return ToolStripMain.Items.Item(itemName).Enabled
        End Get
        Set(ByVal Value As Boolean)
            ToolStripMain.Items.Item(itemName).Enabled = Value
        End Set
    End Property

    Private Sub VideoFormat_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoFormat.DropDownClosed
        ' This fires on every close of the list, even when the selection did not change.
        RaiseEvent ComboClicked()
    End Sub

    Private Sub VideoFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoFormat.SelectedIndexChanged
        RaiseEvent VideoFormatSelectionChanged(VideoFormat.SelectedIndex)
    End Sub

    Private Sub AspectRatio_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles AspectRatio.DropDownClosed
        RaiseEvent ComboClicked()
    End Sub

    Private Sub AspectRatio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AspectRatio.SelectedIndexChanged
        RaiseEvent AspectSelectionChanged(AspectRatio.SelectedIndex)
    End Sub

End Class
