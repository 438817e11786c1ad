' Hosts a ToolStrip-based report toolbar as a COM-visible Windows Forms user control, so an
' ActiveX host can embed it, read its state and receive its events. COM registration, color
' conversion, focus and validation delegate to ComRegistration and ActiveXControlHelpers, while
' WndProc turns native focus and child-click messages into Enter events. Toolbar clicks flow out
' as ButtonClicked carrying the item's name, and hosts can query or change single buttons by that
' name. Three buttons (errors, stats, references) form a mutually exclusive group whose
' CheckedChanged handlers keep the ErrorMode and Mode values the host reads back.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Runtime.InteropServices

''' <summary>
''' The three GUID constants below give the COM class, its default interface and its event interface
''' fixed identities, so they must stay unchanged once clients are built against them.
''' </summary>
<ComClass(InteropReportToolbar.ClassId, InteropReportToolbar.InterfaceId, InteropReportToolbar.EventsId)> _
Public Class InteropReportToolbar
    Inherits System.Windows.Forms.UserControl


    Public Const ClassId As String = "21276ad3-a7fb-40bd-a9d6-fff3b1f093c6"
    Public Const InterfaceId As String = "4234a613-06e6-4a1e-9001-88c493dd3195"
    Public Const EventsId As String = "95f8aac2-31e4-46fa-8a09-32243f5b1a88"


#Region " Registration "
    ''' <summary>
    ''' Called during COM registration of the assembly; the matching Unregister below removes the
    ''' same entries.
    ''' </summary>
    <ComRegisterFunction()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub


    <EditorBrowsable(EditorBrowsableState.Never), _
     ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region


    ''' <summary>
    ''' Parameterless forwarders of the base click events, so COM clients can sink them without
    ''' EventArgs.
    ''' </summary>
    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub


    ''' <summary>
    ''' Redeclared so Visible is a member of this class's own public interface. The same applies to
    ''' Enabled.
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
    ''' Exposes ForeColor to COM as an integer color, converting through ActiveXControlHelpers in
    ''' both directions; BackgroundColor does the same for BackColor.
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
    ''' The getter always yields Nothing and the setter always clears the base image, so no image
    ''' can be applied through this property.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' Only a non-null value triggers the message; assigning Nothing just clears the image
            ' without notice.
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Focus bookkeeping on loss of focus is left to ActiveXControlHelpers.HandleFocus.
    ''' </summary>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.OnCreateControl()
        System.Windows.Forms.Application.EnableVisualStyles()
        ' The cast on the next line requires clsMyToolStripRenderer to derive from
        ' ToolStripProfessionalRenderer; otherwise construction throws InvalidCastException.
        ToolStripMain.Renderer = New clsMyToolStripRenderer()
        CType(ToolStripMain.Renderer, System.Windows.Forms.ToolStripProfessionalRenderer).RoundedEdges = False
    End Sub

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_DESTROY As Integer = &H2
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        ' A native WM_SETFOCUS is surfaced as a managed Enter event.
        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New System.EventArgs())

        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso _
            (m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse _
             m.WParam.ToInt32() = WM_RBUTTONDOWN) Then

            ' A left or right button press in a child window reaches the parent as
            ' WM_PARENTNOTIFY; Enter is raised only when focus is not already inside this control,
            ' so clicks within it do not repeat Enter.
            If Not Me.ContainsFocus Then
                Me.OnEnter(New System.EventArgs())
            End If

        ElseIf m.Msg = WM_DESTROY AndAlso Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
            ' On WM_DESTROY the control disposes itself unless it is already disposed, disposing,
            ' or just recreating its window handle.
            Me.Dispose()
            System.GC.Collect()
        End If

        ' Every message, handled or not, still goes on to the base window procedure.
        MyBase.WndProc(m)
    End Sub


    ' Handle the ControlAdded event, and wire up handling for 
    ' the Validating and Validated events.
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        ' Each child added gets ValidationHandler wired for validation, so validation can run when
        ' focus leaves the control as a whole.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

    End Sub

    ''' <summary>
    ''' Runs Leave, then Validating and Validated for the whole control, but only once focus has
    ''' moved outside it.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' During the handling of the LostFocus event, Validation is 
        ' performed if the new focus is set to a control contained
        ' within the same top-level parent in the current application.
        If Me.ContainsFocus Then
            Return
        End If

        Me.OnLeave(e)

        If Me.CausesValidation Then
            Dim ce As New CancelEventArgs()
            Me.OnValidating(ce)
            If ce.Cancel Then
                ' A cancelled Validating pulls focus back to the active child, if there is one,
                ' and Validated is not raised.
                If Not (Me.ActiveControl Is Nothing) Then Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If

    End Sub

    Public Event ButtonClicked(ByVal ButtonName As String)
    Public Event ReferenceKeyEnter(ByVal referenceText As String)
    Public Event btnFNClicked()
    Public Event btnOneLineClicked()
    ''' <summary>
    ''' Both values hold their defaults (False and 0) until one of the three mode buttons is first
    ''' checked.
    ''' </summary>
    Public ReadOnly Property ErrorMode() As Boolean
        Get
            ErrorMode = m_ErrorMode
        End Get
    End Property

    Public ReadOnly Property Mode() As Integer
        Get
            Mode = m_Mode
        End Get
    End Property

    Private m_ErrorMode As Boolean
    Private m_Mode As Integer

    ''Called when user clicks on a control inside the usercontrol
    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked
        ' The match is on the exact type, so only plain ToolStripButton items raise ButtonClicked;
        ' other item kinds and subclasses are ignored.
        Select Case e.ClickedItem.GetType
            Case GetType(System.Windows.Forms.ToolStripButton)
                RaiseEvent ButtonClicked(e.ClickedItem.Name)
        End Select
    End Sub

    ''' <summary>
    ''' Items are late-bound through Object and matched by Name; the getter stops at the first
    ''' matching button and returns False when no button has that name.
    ''' </summary>
    Public Property ButtonChecked(ByVal buttonName As String) As Boolean
        Get
            Dim tbtn As Object
            For Each tbtn In ToolStripMain.Items
                Select Case tbtn.GetType
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If tbtn.Name = buttonName Then
                            ButtonChecked = tbtn.Checked
                            Exit For
                        End If
                End Select
            Next

        End Get
        Set(ByVal value As Boolean)
            Dim tbtn As Object

            For Each tbtn In ToolStripMain.Items
                Select Case tbtn.GetType
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If tbtn.Name = buttonName Then
                            tbtn.Checked = value
                            Exit For
                        End If
                End Select
            Next

        End Set
    End Property

    ''' <summary>
    ''' The getter returns the first matching button's Enabled, or False when none matches.
    ''' </summary>
    Public Property ButtonEnabled(ByVal buttonName As String) As Boolean
        Get
            Dim tbtn As System.Windows.Forms.ToolStripItem
            For Each tbtn In ToolStripMain.Items
                Select Case tbtn.GetType
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If tbtn.Name = buttonName Then
                            ButtonEnabled = tbtn.Enabled
                            Exit For
                        End If
                End Select
            Next

        End Get
        Set(ByVal value As Boolean)
            Dim tbtn As System.Windows.Forms.ToolStripItem

            ' The setter has no Exit For, so every ToolStripButton carrying that name is changed,
            ' not just the first.
            For Each tbtn In ToolStripMain.Items
                Select Case tbtn.GetType
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If tbtn.Name = buttonName Then
                            tbtn.Enabled = value
                        End If
                End Select
            Next

        End Set
    End Property


    ''' <summary>
    ''' Clicking a mode button only sets Checked; the matching CheckedChanged handler then updates
    ''' the group and the mode.
    ''' </summary>
    Private Sub btnErrors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErrors.Click
        btnErrors.Checked = True
    End Sub

    Private Sub btnStats_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStats.Click
        btnStats.Checked = True
    End Sub

    Private Sub btnReferences_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReferences.Click
        btnReferences.Checked = True
    End Sub


    Private Sub btnOneLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent btnOneLineClicked()
    End Sub

    Private Sub btnFN_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent btnFNClicked()
    End Sub

    ''' <summary>
    ''' Checking errors unchecks the other two and enables btnSort; it sets ErrorMode True and Mode
    ''' 0.
    ''' </summary>
    Private Sub btnErrors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErrors.CheckedChanged
        If btnErrors.Checked Then
            ' Unchecking a sibling fires its own CheckedChanged, but that handler's If Checked
            ' guard skips it, so there is no recursion.
            btnStats.Checked = False
            btnReferences.Checked = False
            btnSort.Enabled = True
            m_ErrorMode = True
            m_Mode = 0
        End If
    End Sub

    ''' <summary>
    ''' Stats sets Mode 1, references sets Mode 2; both clear ErrorMode and disable btnSort, so
    ''' sorting is available only in errors mode.
    ''' </summary>
    Private Sub btnStats_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStats.CheckedChanged
        If btnStats.Checked Then
            btnErrors.Checked = False
            btnReferences.Checked = False
            btnSort.Enabled = False
            m_ErrorMode = False
            m_Mode = 1
        End If
    End Sub

    ''' <summary>
    ''' For example, checking references while errors is checked leaves errors and stats unchecked,
    ''' btnSort disabled, ErrorMode False and Mode 2.
    ''' </summary>
    Private Sub btnReferences_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReferences.CheckedChanged
        If btnReferences.Checked Then
            btnErrors.Checked = False
            btnStats.Checked = False
            btnSort.Enabled = False
            m_ErrorMode = False
            m_Mode = 2

        End If
    End Sub
End Class
