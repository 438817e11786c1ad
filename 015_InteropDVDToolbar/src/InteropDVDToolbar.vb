' Hosts a ToolStrip in a Windows Forms user control and exposes it to COM as a control class. The
' constructor builds the designer components and installs a custom renderer before any client uses
' the toolbar. Base Click and DoubleClick are re-raised as COM events. WndProc and
' ValidationHandler raise Enter, Leave, Validating and Validated from window messages and from
' events on child controls. Toolbar items are addressed by their Name, and clicks on
' ToolStripButton items come back to the client as ButtonClicked with that name.
Imports System.ComponentModel

<ComClass(InteropDVDToolbar.ClassId, InteropDVDToolbar.InterfaceId, InteropDVDToolbar.EventsId)> _
Public Class InteropDVDToolbar

#Region "COM GUIDs"
' These  GUIDs provide the COM identity for this class 
' and its COM interfaces. If you change them, existing 
' clients will no longer be able to access the class.
Public Const ClassId As String = "94c67dc4-12bd-4ca6-861d-cac561bfced5"
Public Const InterfaceId As String = "319e2a72-5f2d-4470-83c4-9a6bcbf79160"
Public Const EventsId As String = "cc3763c4-8fa0-4cd2-b09b-5c1878998075"
#End Region

' A creatable COM class must have a Public Sub New() 
' with no parameters, otherwise, the class will not be 
' registered in the COM registry and cannot be created 
' via CreateObject.
Public Sub New()
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.OnCreateControl()

    'renderer code
    Application.EnableVisualStyles()

    ' The renderer is assigned first because the next line reads it back through a cast;
    ' clsMyToolStripRenderer must be a ToolStripProfessionalRenderer or that CType throws
    ' InvalidCastException.
    Me.ToolStripMain.Renderer = New clsMyToolStripRenderer
    CType(Me.ToolStripMain.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False

End Sub

#Region "Registration for COM interop"
' These functions run when you register your assembly
' for COM interop. Do not remove these functions.

<System.Runtime.InteropServices.ComRegisterFunction(), _
  System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
Private Shared Sub Register(ByVal t As Type)
    ' Receives the type being registered and passes it on unchanged; Unregister below mirrors this
    ' for removal.
    ComRegistration.RegisterControl(t)
End Sub

<System.Runtime.InteropServices.ComUnregisterFunction(), _
  System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
Private Shared Sub Unregister(ByVal t As Type)
    ComRegistration.UnregisterControl(t)
End Sub
#End Region

' This class exposes the following events. 
' List any exposed events here:
Public Event Click()
Public Event DblClick()

' InteropUserControl raises the 'Click' and 'DblClick' events based on 
' activity in the user control. 
Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
    RaiseEvent Click()
End Sub
Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
    RaiseEvent DblClick()
End Sub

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
''' COM clients read and write colors as OLE color integers, which are converted to and from
''' System.Drawing.Color on each access; BackgroundColor below does the same for BackColor.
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
''' The getter always returns Nothing. Any non-Nothing value shows a message box, and the base image
''' is cleared whichever value arrives.
''' </summary>
Public Overrides Property BackgroundImage() As System.Drawing.Image
    Get
        Return Nothing
    End Get
    Set(ByVal Value As System.Drawing.Image)
        If Value IsNot Nothing Then
            MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
        End If
        MyBase.BackgroundImage = Nothing
    End Set
End Property

Public Overrides Sub Refresh()
    MyBase.Refresh()
End Sub

Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
    ActiveXControlHelpers.HandleFocus(Me)
End Sub


<System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

    ' Focus arriving on the control, or a left or right button-down reported by a child window,
    ' raises Enter. The ContainsFocus checks stop Enter from firing again while focus is already
    ' inside.
    If m.Msg = 7 Then
        'WM_SETFOCUS
        OnEnter(New EventArgs)
    ElseIf m.Msg = &H210 Then
        'WM_PARENTNOTIFY
        Select Case m.WParam.ToInt32()
            Case &H201  ' WM_LBUTTONDOWN
                If Not (ContainsFocus) Then
                    OnEnter(New EventArgs)
                End If
            Case &H204  ' WM_RBUTTONDOWN 
                If Not (ContainsFocus) Then
                    OnEnter(New EventArgs)
                End If
        End Select
    ElseIf m.Msg = 2 Then
        'WM_DESTROY
        If Not (IsDisposed OrElse Disposing OrElse RecreatingHandle) Then
            Me.Dispose()
            GC.Collect()
        End If
    End If

    MyBase.WndProc(m)

End Sub
Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
    ' Each child control added gets ValidationHandler attached, so the child's events drive Leave
    ' and validation for the whole user control.
    ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
End Sub

Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ' While focus is still on this control or one of its children, nothing is raised. Otherwise
    ' Leave is always raised. With CausesValidation True, a cancelled Validating sends focus back
    ' to ActiveControl and skips Validated.
    If ContainsFocus = True Then
        Return
    End If

    OnLeave(e)

    If CausesValidation Then
        Dim c As CancelEventArgs = New CancelEventArgs
        OnValidating(c)
        If c.Cancel = True Then
            If Not (ActiveControl Is Nothing) Then ActiveControl.Focus()
        Else
            OnValidated(e)
        End If
    End If
End Sub

Public Event ButtonClicked(ByVal ButtonName As String)


Public Property ButtonEnabled(ByVal buttonName As String) As Boolean
    Get
        ' The string indexer yields Nothing for an unknown name, so an unmatched buttonName throws
        ' NullReferenceException here and in the setter, SetButtonText and SetButtonTooltip.
        Return ToolStripMain.Items.Item(buttonName).Enabled
    End Get
    Set(ByVal value As Boolean)
        ToolStripMain.Items.Item(buttonName).Enabled = value
    End Set
End Property

Public Property ButtonChecked(ByVal buttonName As String) As Boolean
    Get
        ' Items are late-bound as Object and must be exactly ToolStripButton, so derived button
        ' types are skipped. The getter returns False for an unknown name, and the setter changes
        ' every matching button, or none.
        For Each b As Object In ToolStripMain.Items
            If b.GetType Is GetType(ToolStripButton) Then
                If b.Name = buttonName Then
                    Return b.Checked
                End If
            End If
        Next
        'didn't find anything
        Return False
    End Get
    Set(ByVal value As Boolean)
        For Each b As Object In ToolStripMain.Items
            If b.GetType Is GetType(ToolStripButton) Then
                If b.Name = buttonName Then
                    b.Checked = value
                End If
            End If
        Next
    End Set
End Property


Public Sub SetButtonText(ByVal buttonName As String, ByVal text As String)
    ToolStripMain.Items.Item(buttonName).Text = text
End Sub

Public Sub SetButtonTooltip(ByVal buttonName As String, ByVal text As String)
    ToolStripMain.Items.Item(buttonName).ToolTipText = text
End Sub

Private Sub ToolStripMain_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked
    ' Only items of exactly ToolStripButton type raise ButtonClicked; other item types are
    ' ignored. The client receives the item's Name, not its Text.
    If e.ClickedItem.GetType Is GetType(System.Windows.Forms.ToolStripButton) Then
        RaiseEvent ButtonClicked(e.ClickedItem.Name)
    End If
End Sub
End Class
