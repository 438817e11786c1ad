' A COM-visible Windows Forms control that shows a row of thumbnail frames from a video file.
' OpenFile creates the Capture graph. GetBitmaps detaches and disposes the previous frames, seeks
' and starts the graph. When the graph raises BitmapsReady, the handler copies each bitmap, sample
' time and position into the matching ImagePanel, pauses the graph and selects the middle panel.
' ResetLayout builds the panels inside panelMain and runs again on every resize. Clicking a panel
' selects it and raises ThumbClick. The upper part adapts the control for ActiveX hosts:
' registration, click events, OLE color properties, and focus and validation events raised from
' window messages.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

<ComClass(InteropThumbnails.ClassId, InteropThumbnails.InterfaceId, InteropThumbnails.EventsId)> _
Public Class InteropThumbnails

#Region "ActiveX Control Registration"
    ''' <summary>
    ''' Runs when the assembly is registered for COM and hands the control registration to
    ''' ComRegistration.
    ''' </summary>
    <ComRegisterFunctionAttribute()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)

        ComRegistration.RegisterControl(t)

    End Sub
    <ComUnregisterFunctionAttribute()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)

        ComRegistration.UnregisterControl(t)

    End Sub
#End Region

    ''' <summary>
    ''' These GUIDs fix the COM class, interface and events identities given to ComClass; hosts
    ''' registered against them depend on their values.
    ''' </summary>
    Public Const ClassId As String = "bb0c978a-b373-4f75-9426-52892f0f6a7e"
    Public Const InterfaceId As String = "d88a10ad-8407-47df-b2fc-0b6cc8bdfaf5"
    Public Const EventsId As String = "3154639f-51a2-48af-89f6-0988470f3902"

    ''' <summary>
    ''' Raised without arguments from the Windows Forms Click and DoubleClick handlers below, so COM
    ''' event sinks receive them through the events interface.
    ''' </summary>
    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' Each Shadows property forwards to the base member, which places it among this class's public
    ''' COM-visible members.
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
    ''' Colors cross to the host as Integer OLE colors, converted by ActiveXControlHelpers in both
    ''' directions.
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
    ''' The getter always returns Nothing. The setter always clears the base image and shows a
    ''' message only for a non-Nothing value.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Drawing.Image
        Get

            Return Nothing

        End Get
        Set(ByVal value As Drawing.Image)

            If value IsNot Nothing Then

                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)

            End If

            MyBase.BackgroundImage = Nothing

        End Set
    End Property

    Public Overrides Sub Refresh()

        MyBase.Refresh()

    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Focus loss is delegated to ActiveXControlHelpers.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        ' OnCreateControl is called right after InitializeComponent, while the control is still
        ' being constructed.
        Me.OnCreateControl()
    End Sub

    <System.Security.Permissions.SecurityPermission( _
System.Security.Permissions.SecurityAction.LinkDemand, _
Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Listen for operating system messages

        ' WM_SETFOCUS
        If m.Msg = &H7 Then
            ' Simulate a gotfocus event, for some reason windows forms doesn't seem to fire these
            Me.OnEnter(New System.EventArgs)
            ' WM_PARENTNOTIFY message is sent to the parent window when the user clicks on a control
        ElseIf m.Msg = &H210 Then
            ' Only left and right button-down notifications trigger Enter, and only when focus is
            ' not already inside the control.
            Select Case m.WParam.ToInt32
                ' (WM_LBUTTONDOWN || WM_RBUTTONDOWN) -> forms doesn't always fire gotfocus when clicked
                Case &H201, &H204
                    If Me.ContainsFocus = False Then
                        Me.OnEnter(New System.EventArgs)
                    End If
            End Select
            ' WM_DESTROY message is sent when the window is being destroyed
        ElseIf m.Msg = &H2 Then
            ' Dispose the control
            If IsDisposed = False AndAlso Disposing = False AndAlso RecreatingHandle = False Then
                ' The RecreatingHandle check keeps a handle recreation from disposing the control.
                Me.Dispose()
            End If
        End If

        ' The base procedure runs for every message, including the ones handled above.
        MyBase.WndProc(m)

    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ControlEventArgs) _
        Handles Me.ControlAdded
        ' Every child added gets ValidationHandler wired through ActiveXControlHelpers, so focus
        ' leaving a child can run the checks below.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

    End Sub

    ' Fire the Leave and validation events when focus leaves the control and its children
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Focus that moved to another child inside this control is not a leave.
        If Me.ContainsFocus = True Then

            Return

        End If

        Me.OnLeave(e)

        If Me.CausesValidation = True Then

            Dim ve As New System.ComponentModel.CancelEventArgs

            Me.OnValidating(ve)

            ' A cancelled validation sends focus back to the active child; otherwise Validated is
            ' raised with the original arguments.
            If ve.Cancel = True Then

                If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()

            Else
                Me.OnValidated(e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' ThumbClick carries the panel's Name as the index, its sample time, its position as set in
    ''' graph_BitmapsReady, and whether the left button was pressed.
    ''' </summary>
    Public Event ThumbClick(ByVal thumbnailIndex As Integer, ByVal thumbnailSampleTime As Double, thummbnailPosition As Double, leftButton As Boolean)
    Public Event InCueGrab(ByVal picIndex As Integer, ByVal sampleTime As Double)
    Public Event OutCueGrab(ByVal picIndex As Integer)
    ''' <summary>
    ''' Panels in display order; panel i receives graph.listBitmaps(i).
    ''' </summary>
    Dim picPanel As New List(Of ImagePanel)
    ''' <summary>
    ''' Both the panel count and the frame count passed to Capture.
    ''' </summary>
    Dim m_totalThumbs As Integer = 21
    Dim m_thumbWidth As Integer = 55
    ''' <summary>
    ''' Panels are m_thumbHeight - 1 = 39 pixels tall.
    ''' </summary>
    Dim m_thumbHeight As Integer = 40
    ''' <summary>
    ''' The setter only stores the index and changes no highlight; SelectPanel also updates it.
    ''' </summary>
    Dim m_Selected As Integer

    ReadOnly Property totalThumbs As Integer
        Get
            Return m_totalThumbs
        End Get
    End Property

    ''' <summary>
    ''' Reading Handle creates the window handle if it does not exist yet.
    ''' </summary>
    ReadOnly Property hWnd As Integer
        Get
            Return Handle
        End Get
    End Property

    Property selected As Integer
        Get
            Return m_Selected
        End Get
        Set(value As Integer)
            m_Selected = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until OpenFile. WithEvents keeps graph_BitmapsReady attached across each
    ''' reassignment.
    ''' </summary>
    WithEvents graph As Capture
    ''' <summary>
    ''' Disposes the graph, then rebuilds empty panels; layout failures are ignored.
    ''' </summary>
    Public Sub Destroy()

        If Not graph Is Nothing Then

            graph.Dispose()

        End If

        Try
            ResetLayout()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clears every highlight, then highlights one panel and returns its sample time. An index
    ''' outside picPanel throws.
    ''' </summary>
    Public Function SelectPanel(ByVal index As Integer) As Double
        ' Un-select all
        For i = 0 To picPanel.Count - 1
            picPanel(i).isSelected = False
            picPanel(i).Refresh()
        Next
        ' Select one
        picPanel(index).isSelected = True
        m_Selected = index
        Return picPanel(index).SampleTime
    End Function

    ''' <summary>
    ''' Rebuilds every panel, so images, times and selection are lost. At the designer width of
    ''' 1094, each panel is 1094 \ 21 - 3 = 49 wide and is placed at x = 1, 53, 105 and so on.
    ''' </summary>
    Public Sub ResetLayout()
        Dim pos As Integer
        Dim posY As Integer
        Dim space As Integer
        Try
            ' Old panels are disposed before the list and the container are emptied.
            For Each oldPanel In picPanel
                oldPanel.Dispose()
            Next
            picPanel.Clear()
            panelMain.Controls.Clear()
        Catch ex As Exception
        End Try

        space = 3
        posY = 0
        Try
            For i = 0 To m_totalThumbs - 1
                Dim myPanel As New ImagePanel
                myPanel.Size = New Size(panelMain.Width \ m_totalThumbs - space, m_thumbHeight - 1)
                If i = 0 Then
                    pos = 1
                Else
                    ' Each panel starts `space` pixels after the previous panel's right edge.
                    pos = picPanel(i - 1).Width + picPanel(i - 1).Left + space
                End If
                myPanel.Location = New Point(pos, posY)
                myPanel.BorderStyle = BorderStyle.None
                myPanel.BackgroundImageLayout = ImageLayout.Stretch
                ' The index stored as text here comes back as ThumbClick's first argument.
                myPanel.Name = i.ToString
                myPanel.Visible = True
                picPanel.Add(myPanel)
                ' The remove and add pair leaves exactly one MouseDown subscription.
                RemoveHandler myPanel.MouseDown, AddressOf pic_MouseDown
                AddHandler myPanel.MouseDown, AddressOf pic_MouseDown
                panelMain.Controls.Add(myPanel)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub panelMain_Resize(sender As Object, e As EventArgs) Handles panelMain.Resize
        Try
            ' Panel widths follow panelMain through a full rebuild on each resize.
            ResetLayout()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub pic_MouseDown(sender As Object, e As MouseEventArgs)

        ' Clicks are ignored until a file is opened.
        If graph Is Nothing Then
            Exit Sub
        End If
        Dim index As Integer
        Dim leftButton = (e.Button = MouseButtons.Left)
        ' The loop counts panels until the sender matches, so index is the clicked panel's
        ' position in picPanel.
        For Each item In picPanel
            If Object.ReferenceEquals(sender, item) Then
                Dim clickedPanel As ImagePanel = sender
                SelectPanel(index)
                ' Fire the click event
                RaiseEvent ThumbClick(clickedPanel.Name, clickedPanel.SampleTime, clickedPanel.CurrentPosition, leftButton)
                Exit For
            End If
            index += 1
        Next
    End Sub

    Private Sub pic_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Public Function OpenFile(ByVal videoFilename As String) As Boolean
        Dim mediaType As String = ""
        ' The previous file's frames leave the panels with its graph.
        If Not graph Is Nothing Then
            Clear()
            graph.Dispose()
        End If
        ' mediaType goes in empty. The result is True unless the graph reports failed.
        graph = New Capture(videoFilename, m_totalThumbs, mediaType)
        Return Not (graph.failed = True)
    End Function

    Public Sub GetBitmaps(pos As Double)
        ' Requires OpenFile first, since graph is dereferenced without a Nothing check.
        If graph.isLocked Then
            Exit Sub
        End If

        ' Guards against re-entry. The flag clears once Start returns, not when BitmapsReady
        ' arrives.
        If m_grabbing = True Then
            Exit Sub
        End If

        m_grabbing = True
        ' The panels let go of the frames disposed below; those that get no new frame stay blank.
        Clear()
        Try
            For i = 0 To graph.listBitmaps.Count - 1
                graph.listBitmaps(i).Dispose()
            Next
            graph.listBitmaps.Clear()
        Catch ex As Exception

        End Try

        Try
            If graph.isLocked = False Then
                ' wantBitmaps is set before seeking, and graph_BitmapsReady resets it after
                ' filling the panels.
                graph.wantBitmaps = True
                graph.SetPositionSeeking(pos)
                graph.Start()
            End If
        Catch ex As Exception

        End Try
        m_grabbing = False

    End Sub

    ''' <summary>
    ''' Panels only drop their references; the bitmaps stay owned by the graph's list.
    ''' </summary>
    Public Sub Clear()
        Try
            For i = 0 To picPanel.Count - 1
                picPanel(i).BackgroundImage = Nothing
                picPanel(i).isSelected = False
            Next
        Catch ex As Exception
        End Try
    End Sub


    Private Sub graph_BitmapsReady() Handles graph.BitmapsReady
        ' Raised on the grabbing thread; the panels are filled on the control's own thread.
        If InvokeRequired Then
            Try
                Invoke(New Windows.Forms.MethodInvoker(AddressOf graph_BitmapsReady))
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        ' Assumes no more bitmaps than panels. An extra index fails inside its own Try and is
        ' skipped.
        For i = 0 To graph.listBitmaps.Count - 1
            Try
                ' Already on the control's thread here, so the panel's Invoke runs the delegate
                ' directly.
                picPanel(i).Invoke(New Windows.Forms.MethodInvoker(Sub()
                                                                       Try
                                                                           picPanel(i).BackgroundImage = graph.listBitmaps(i)
                                                                       Catch imageEx As Exception
                                                                       End Try
                                                                   End Sub))
                picPanel(i).SampleTime = graph.listSampleTimes(i)
                ' Positions are divided by 10,000,000, so 50,000,000 becomes 5.
                picPanel(i).CurrentPosition = graph.listPositions(i) / 10000000
            Catch ex As Exception
            End Try
        Next
        graph.wantBitmaps = False
        graph.Pause()
        ' CInt((21 - 1) / 2) = 10 selects the middle of 21 panels. For an even count, CInt's
        ' banker's rounding applies, as with 9.5 becoming 10.
        SelectPanel(CInt((m_totalThumbs - 1) / 2))
    End Sub

    Public Sub Pause()
        If Not graph Is Nothing Then
            graph.Pause()
        End If
    End Sub

    Public Sub Run()
        If Not graph Is Nothing Then
            graph.Start()
        End If
    End Sub

    Public Function GetPosition() As Double
        If Not graph Is Nothing Then
            Return graph.GetPositionSeeking()
        Else
            ' Returns 0 when no file is open.
            Return 0.0
        End If
    End Function

    Public Sub SetPosition(ByVal newPos As Double)
        ' Requires an opened file, since graph is not checked.
        graph.SetPositionSeeking(newPos)
    End Sub
    ''' <summary>
    ''' True only while GetBitmaps is clearing frames and starting the graph.
    ''' </summary>
    Dim m_grabbing As Boolean
End Class
