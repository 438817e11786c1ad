Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' The three GUIDs must stay equal to ClassId, InterfaceId and EventsId below; changing any of them
''' breaks hosts already bound to the registered control.
''' </summary>
<ComClass("e527ed98-2701-40bd-8223-8d57fc251acb", "5f2ebf41-d9be-4ec2-8e08-23da00605d50", "7adfdc7d-d727-444d-99b0-b4783fd356ef")> _
Public Class InteropUserControl

    Public Const ClassId As String = _
        "e527ed98-2701-40bd-8223-8d57fc251acb"
    Public Const InterfaceId As String = _
        "5f2ebf41-d9be-4ec2-8e08-23da00605d50"
    Public Const EventsId As String = _
        "7adfdc7d-d727-444d-99b0-b4783fd356ef"

    ''' <summary>
    ''' Inserts the appropriate registry keys to display
    ''' the control in Access's Insert:ActiveX Control
    ''' dialog box.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(ComponentModel.EditorBrowsableState.Never), _
    ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' Removes the registry keys inserted by the 
    ''' Register method.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(ComponentModel.EditorBrowsableState.Never), _
    ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' The element is fired when the control is clicked.
    ''' </summary>
    Public Event Click()

    ''' <summary>
    ''' The element is fired when the control is double-clicked.
    ''' </summary>
    Public Event DblClick()

    ''' <summary>
    ''' Forwards the base event as a parameterless COM event.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' Shows or hides the control.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Enables or disables the control.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The foreground color of the control (for example,
    ''' text and lines drawn on the control).
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            ' COM hosts pass colours as OLE integers, so both directions convert through the
            ' helpers.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The background color of the control (not including
    ''' its child controls).
    ''' </summary>
    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Always returns null because this Property is not supported in a UserControl.
    ''' </summary>
    ''' <remarks>Perhaps could use the PictureBox control instead?</remarks>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            ' Any image is discarded. The message is shown only for a non-null value, so clearing
            ' with Nothing stays silent.
            If Not value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, " & _
                       "please use a PictureBox instead.", vbInformation)
            End If

            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Renders the control.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub


    'code for clickedEventHandler
    Public Event Clicked(ByVal index As Integer)

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.OnCreateControl()
        ' This replaces the renderer chosen by RenderMode in InitializeComponent, so it must come
        ' after that call.
        ToolStripIndex.Renderer = New clsMyToolStripRenderer
        CType(ToolStripIndex.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ''' <summary>
    ''' Raises the WM_SETFOCUS message which ensures that 
    ''' Access events are handled properly.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = 7 Then
            Me.OnEnter(New EventArgs())
        ElseIf m.Msg = 528 Then
            ' Enter is raised here only when focus is outside the control, so clicks inside it
            ' don't raise it again.
            If m.WParam.ToInt32() = 513 OrElse _
               m.WParam.ToInt32() = 516 Then
                If (Not Me.ContainsFocus) Then
                    Me.OnEnter(New EventArgs())
                End If
            End If
        ElseIf m.Msg = 2 Then
            ' The guard stops Dispose from running on a control already disposed or disposing. The
            ' base WndProc still receives the message afterwards.
            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                Me.Dispose()
                GC.Collect()
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Attaches handlers to the Validated and Validating
    ''' events of the control items, and manually calls
    ''' those events if need be.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Don't raise the event if we're still inside
        '  the control. This prevents the event from being
        '  raised numerous times.
        If Me.ContainsFocus Then
            Return
        End If

        ' Causes the Leave event to be raised. The Enter
        '  and Leave events are not associated with the Validate
        '  process in .NET, but are in Access, such as in  
        '  BeforeUpdate procedures for forms or controls. 
        ' 
        '  The Leave event is always raised BEFORE the Validating
        '  event.
        Me.OnLeave(e)

        If Me.CausesValidation Then
            Dim cea As New CancelEventArgs()

            ' Do the validating.
            Me.OnValidating(cea)

            ' A cancelled Validating skips OnValidated.
            If cea.Cancel Then
                ' Cancel the Validated event by setting 
                '  the focus back to the control that 
                '  fired the Validating event.
                If Not Me.ActiveControl Is Nothing Then Me.ActiveControl.Focus()
            Else
                ' Do the validation. 
                Me.OnValidated(e)
            End If
        End If
    End Sub

    Private Sub ToolStripIndex_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripIndex.ItemClicked
        'select corresponding toolStripButtons depending in which one was clicked
        Dim index As Integer = 0
        Dim button As Object

        ' Only items whose exact type is ToolStripButton are touched, so the separator and any
        ' subclassed button are skipped. Typing as Object makes Name and Checked late-bound calls.
        For Each button In ToolStripIndex.Items()
            If button.GetType() Is GetType(ToolStripButton) Then
                If button.Name <> e.ClickedItem.Name Then
                    button.Checked = False
                Else
                    ' A CheckOnClick button is checked by its own click, which runs after this.
                    button.Checked = Not button.CheckOnClick
                End If
            End If
        Next


        ' Indices are the host's page numbers and skip the separator, so Media is 7, not 8.
        ' Renaming a button's Name breaks its mapping, and an unmatched name reports 0, the same
        ' as General.
        Select Case e.ClickedItem.Name

            Case "General"
                index = 0
            Case "Parameters"
                index = 1
            Case "Checks"
                index = 2
            Case "TextEditing"
                index = 3
            Case "CueEditing"
                index = 4
            Case "Files"
                index = 5
            Case "Customise"
                index = 6
            Case "Media"
                index = 7
        End Select

        RaiseEvent Clicked(index)
    End Sub

    ''' <summary>
    ''' An unknown name leaves every button unchecked. Clicked is not raised here.
    ''' </summary>
    Public Sub SetToolStripIndex(ByVal name As String)
        'parameter name can be General, Parameters, Checks, TextEditing, CueEditing, Files, Customise, Media
        'select the corresponding toolStripButton and clear the others
        Dim button As Object

        For Each button In ToolStripIndex.Items()

            If button.GetType() Is GetType(ToolStripButton) Then

                If button.Name <> name Then
                    button.Checked = False
                Else
                    button.Checked = True
                End If

            End If
        Next

    End Sub


End Class
