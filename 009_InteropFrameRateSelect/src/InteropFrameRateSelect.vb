Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices

#Region "UserControl class"
<ComClass(InteropFrameRateSelect.ClassId, InteropFrameRateSelect.InterfaceId, InteropFrameRateSelect.EventsId)> _
Partial Public Class InteropFrameRateSelect
    Inherits System.Windows.Forms.UserControl

#Region "COM GUIDs"
    ''' <summary>
    ''' COM hosts bind to these GUIDs, so changing them breaks every existing registration and host
    ''' reference.
    ''' </summary>
    Public Const ClassId As String = "be87ff6c-1b99-41f4-bc86-5419e4de2dbc"
    Public Const InterfaceId As String = "50886caf-0fd0-49a5-8706-65155f8acc35"
    Public Const EventsId As String = "e9309334-d10e-4b91-8bb4-4f5bba70fe75"
#End Region

    <EditorBrowsable(EditorBrowsableState.Never), _
     ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub
    <EditorBrowsable(EditorBrowsableState.Never), _
    ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#Region "Control Specific Properties"

    Public Shadows Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' Redeclared with Shadows so ComClass includes the member in the generated COM interface.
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
    ''' COM hosts pass OLE color integers, so values are converted to and from System.Drawing.Color.
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' UserControl does not support background images
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' A non-null image only triggers a message box. The stored image is always Nothing.
            If Not (value Is Nothing) Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.",  _
                       MsgBoxStyle.Information)
            End If

            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    ''' <summary>
    ''' There is a problem using the UserControl.Refresh in that the OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    ''' method of the base UserControl class does not repaint the control in edit mode in VB6.  This control exposes the
    ''' same functionality so that control.Refresh() can be used during run or design time, and the paint event will fire.
    ''' </summary>    
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Wire up LostFocus() to invoke user validation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>    
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Focus loss is passed to the shared helper, which is where validation on leaving the
        ' control is triggered.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
    ''' <summary>
    ''' Create a new UserControl
    ''' </summary>    
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()
    End Sub

    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Message 7 raises OnEnter directly. Message &H210 raises it only when its WParam is exactly
        ' &H201 or &H204 and focus is not already inside, so Enter does not fire twice.
        If (m.Msg = 7) Then
            MyBase.OnEnter(New System.EventArgs)
        ElseIf m.Msg = &H210 AndAlso (m.WParam.ToInt32 = &H201 OrElse m.WParam.ToInt32 = &H204) Then
            If Not Me.ContainsFocus Then
                MyBase.OnEnter(New System.EventArgs)
            End If
        ElseIf m.Msg = &H2 Then
            ' The guard makes teardown run once even if this message arrives again, and not when
            ' the handle is only being recreated. The message still reaches MyBase.WndProc after
            ' Dispose.
            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                Dispose()
                GC.Collect()
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Wire up the ControlAdded() event to wire up a new control's validation event to be handled by the user control,
    ''' which will itself handle validation.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>    
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Each child added to the control routes its validation to ValidationHandler, so the
        ' control validates as a whole.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Manually handle validation after the control has been added. Needed for specific handling of a child control's validation event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>    
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' This does nothing while focus is still inside the control, so moving between children
        ' does not validate.
        If Me.ContainsFocus Then
            Exit Sub
        End If


        Me.OnLeave(e)

        ' See also the implementation for Form which overrides the private CallControlValidationOnChildren
        ' In our override, we handle the focus in the InteropUserControl_ControlAdded event by wiring up the
        ' child control's Validating event to the UserControl's ValidationHandler event which is this method.

        If Me.CausesValidation Then
            Dim validationArgs As New System.ComponentModel.CancelEventArgs()
            Me.OnValidating(validationArgs)
            ' A cancelled Validating returns focus to the active child, if any, and Validated is
            ' not raised.
            If validationArgs.Cancel Then
                If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub

#Region "InteropFrameRateSelect interface"
    ' Interface
    Public Event Clicked(ByVal index As Integer)
    Public Event EnterPressed()

    '-----------------------------------------------------------------------------------
    ' Get/Set MenuText
    '-----------------------------------------------------------------------------------
    Public Property menuText() As String
        Get
            ' The caption is replaced on every selection, so text set here lasts only until the
            ' next click or SetSelectedIndex call.
            menuText = ToolStripMenuItem1.Text
        End Get
        Set(ByVal lVal As String)
            ToolStripMenuItem1.Text = lVal
        End Set
    End Property

    '-----------------------------------------------------------------------------------
    ' Clear the checked state of all menu items
    '-----------------------------------------------------------------------------------
    Public Sub ClearCheckedItems()
        Dim mnu As Windows.Forms.ToolStripMenuItem

        For Each mnu In ToolStripMenuItem1.DropDownItems
            If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) Then
                mnu.Checked = False
            End If
        Next
    End Sub

    '-----------------------------------------------------------------------------------
    ' Set the selected menu item based on the btnName
    '-----------------------------------------------------------------------------------
    Public Sub SetSelectedIndex(ByVal btnName As String)
        Dim mnu As Windows.Forms.ToolStripMenuItem

        ' Clear all checked items
        For Each mnu In ToolStripMenuItem1.DropDownItems
            If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) Then
                mnu.Checked = False
            End If
        Next

        ' Names must match the designer's Name values exactly. An unknown name leaves every item
        ' unchecked and the caption unchanged.
        Select Case btnName
            Case "mnu15"
                mnu15.Checked = True
                ToolStripMenuItem1.Text = mnu15.Text
            Case "mnu23"
                mnu23.Checked = True
                ToolStripMenuItem1.Text = mnu23.Text
            Case "mnu24"
                mnu24.Checked = True
                ToolStripMenuItem1.Text = mnu24.Text
            Case "mnu25"
                mnu25.Checked = True
                ToolStripMenuItem1.Text = mnu25.Text
            Case "mnu29"
                mnu29.Checked = True
                ToolStripMenuItem1.Text = mnu29.Text
            Case "mnu30"
                mnu30.Checked = True
                ToolStripMenuItem1.Text = mnu30.Text
            Case "mnu48"
                mnu48.Checked = True
                ToolStripMenuItem1.Text = mnu48.Text
            Case "mnu50"
                mnu50.Checked = True
                ToolStripMenuItem1.Text = mnu50.Text
            Case "mnu59"
                mnu59.Checked = True
                ToolStripMenuItem1.Text = mnu59.Text
            Case "mnu60"
                mnu60.Checked = True
                ToolStripMenuItem1.Text = mnu60.Text
        End Select
    End Sub

    '-----------------------------------------------------------------------------------
    ' Get the selected menu item
    '-----------------------------------------------------------------------------------
    Public Function GetSelectedIndex() As String
        Dim mnu As Windows.Forms.ToolStripMenuItem

        For Each mnu In ToolStripMenuItem1.DropDownItems
            If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) AndAlso mnu.Checked Then
                GetSelectedIndex = mnu.Name
                Exit Function
            End If
        Next
    End Function

    '----------------------------------------------------------------------------------- 
    ' Get/Set the checked state of the menu item named mnuName
    '-----------------------------------------------------------------------------------    
    Public Property menuChecked(ByVal mnuName As String) As Boolean
        Get
            Dim mnu As Object

            ' This is False when no item has that name.
            menuChecked = False
            For Each mnu In ToolStripMenuItem1.DropDownItems
                ' The type check is exact, so items of a derived type are skipped as well as other
                ' item kinds.
                If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) AndAlso mnu.Name = mnuName Then
                    menuChecked = mnu.Checked
                    Exit Property
                End If
            Next
        End Get
        Set(ByVal lVal As Boolean)
            Dim mnu As Object

            ' Setting this changes only the named item. Other items keep their state and the
            ' caption is not updated.
            For Each mnu In ToolStripMenuItem1.DropDownItems
                If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) AndAlso mnu.Name = mnuName Then
                    mnu.Checked = lVal
                End If
            Next
        End Set
    End Property

    '-----------------------------------------------------------------------------------
    ' Handle clicking of submenus
    '-----------------------------------------------------------------------------------
    Private Sub ToolStripMenuItem1_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenuItem1.DropDownItemClicked
        Dim idx As Integer
        Dim mnu As Object

        ' The sender here is ToolStripMenuItem1, and the loop compares each drop-down item's Name
        ' against the sender's name.
        For Each mnu In ToolStripMenuItem1.DropDownItems
            If mnu.GetType Is GetType(Windows.Forms.ToolStripMenuItem) AndAlso mnu.Name <> sender.name Then
                mnu.Checked = False
            End If
        Next

        ToolStripMenuItem1.Text = e.ClickedItem.Text

        ' The index follows the drop-down order: mnu15 is 0 and mnu60 is 9, with mnu48 at 6
        ' between mnu30 and mnu50. An unmatched name leaves idx at 0, the same index as mnu15.
        Select Case e.ClickedItem.Name
            Case "mnu15"
                idx = 0
            Case "mnu23"
                idx = 1
            Case "mnu24"
                idx = 2
            Case "mnu25"
                idx = 3
            Case "mnu29"
                idx = 4
            Case "mnu30"
                idx = 5
            Case "mnu48"
                idx = 6
            Case "mnu50"
                idx = 7
            Case "mnu59"
                idx = 8
            Case "mnu60"
                idx = 9
        End Select

        RaiseEvent Clicked(idx)
    End Sub

    Private Sub InteropFrameRateSelect_EnterPressed() Handles Me.EnterPressed

    End Sub
    '-----------------------------------------------------------------------------------
    ' Raise EnterPressed on key press
    '-----------------------------------------------------------------------------------
    Private Sub InteropFrameRateSelect_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Only Enter raises EnterPressed and is marked handled; other keys go on as usual.
        If e.KeyChar = ChrW(Keys.Return) Then
            RaiseEvent EnterPressed()
            e.Handled = True
        End If
    End Sub
#End Region

End Class
#End Region
