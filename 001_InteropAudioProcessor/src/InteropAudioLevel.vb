' A COM-visible Windows Forms user control that analyses an audio source on a BackgroundWorker and
' reports back to a COM client, such as a VB6 host, only through events and simple properties.
' StartProcessing copies its arguments into fields and starts the worker. DoWork builds a
' clsAudioProcessor in the shared `audio` field, starts it and blocks until it is done.
' RunWorkerCompleted then may run speech detection, saves the data, raises FinishAsyncEvent and
' disposes both the processor and the worker. The read-only properties forward to `audio` while it
' exists, and progress reaches Label1 through BeginInvoke.
Imports System.IO

''' <summary>
''' ComClass gives the class its GUID (ClassId) and exposes only the generated interfaces.
''' </summary>
<Microsoft.VisualBasic.ComClass(InteropAudioLevel.ClassId, InteropAudioLevel.InterfaceId, InteropAudioLevel.EventsId)> _
Public Class InteropAudioLevel
    Inherits UserControl


#Region " InteropForm Component Designer generated code "
    ''' <summary>
    ''' COM creation needs a parameterless constructor. OnCreateControl is called directly, and for
    ''' a UserControl that raises Load, so the Load handler sets the label text during construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Note: COM class constructors; cannot have parameters.
        'COM classes marked creatable are automatically registered 
        'when their assembly is COM-registered (either using RegAsm.exe or within Visual Studio).

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnCreateControl()
    End Sub

#End Region

#Region "InteropForm required registration functions, do not remove or modify"
    ' Be sure to remove all registry entries associated with this UserControl when it is unregistered...
    <System.Runtime.InteropServices.ComRegisterFunction()> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ' RegAsm calls this when the assembly is registered for COM, and the work is handed to the
        ' ComRegistration helper.
        ComRegistration.RegisterControl(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunction()> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ' This is the counterpart of Register and runs on unregistration, so registry entries
        ' added there are removed here.
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

    ' The following GUIDs define the COM identity of this UserControl and its COM interfaces.  If you
    ' change them, existing clients will no longer be able to access the UserControl.  
    '
    ' 30e1e965-14a6-43f3-8d1d-71722efb4b51
    Public Const InterfaceId As String = "30e1e965-14a6-43f3-8d1d-71722efb4b51"
    '
    ' 2dc38766-2fca-4eb6-ba78-7e3a7bd990b8
    Public Const EventsId As String = "2dc38766-2fca-4eb6-ba78-7e3a7bd990b8"
    '
    ' 6d2548ba-e7fc-4338-a815-90b50e1ab379
    Public Const ClassId As String = "6d2548ba-e7fc-4338-a815-90b50e1ab379"

#Region "Events"
    ' Occurs when clicked.
    Public Event Click()
    ' Occurs when double clicked.
    Public Event DblClick()
#End Region

#Region "UserControl Event Handlers"
    ' When clicked, fire an event out to the client.
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' The base Click is relayed as a parameterless event so the COM events interface can
        ' expose it.
        RaiseEvent Click()
    End Sub
    ' When double clicked, fire an event out to the client.
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Visible and the properties below are redeclared in this class because ComClass only puts
    ''' members declared here into the generated COM interface. They simply forward to the base
    ''' control.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' COM clients pass colours as OLE colour integers, so both directions convert through
    ''' ActiveXControlHelpers.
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
    ''' Background images are refused. The getter always returns Nothing, the setter always clears
    ''' the base image, and a non-null value also shows an information box.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    ''' <summary>
    ''' In this and the forwarding properties below, a null `audio` ends the getter without a
    ''' Return, so VB gives the type's default: 0, False or 0.0.
    ''' </summary>
    Public ReadOnly Property getProgress() As Integer
        Get
            If audio IsNot Nothing Then
                Return audio.GetProgress()
            End If
        End Get
    End Property

    Public ReadOnly Property canGetCurrentPosSeeking() As Boolean
        Get
            If audio IsNot Nothing Then
                Return audio.CanGetCurrentPosSeeking()
            End If
        End Get
    End Property

    Public ReadOnly Property canGetDurationSeeking() As Boolean
        Get
            If audio IsNot Nothing Then
                Return audio.CanGetDurationSeeking()
            End If
        End Get
    End Property

    Public ReadOnly Property getPosition() As Double
        Get
            If audio IsNot Nothing Then
                Return audio.GetPosition()
            End If
        End Get
    End Property

    Public ReadOnly Property getDuration() As Double
        Get
            If audio IsNot Nothing Then
                Return audio.GetDuration()
            End If
        End Get
    End Property

    Public ReadOnly Property getPositionSeeking() As Double
        Get
            If audio IsNot Nothing Then
                Return audio.GetPositionSeeking()
            End If
        End Get
    End Property

    Public ReadOnly Property getPositionFromOnFrame() As Double
        Get
            If audio IsNot Nothing Then
                Return audio.GetPositionFromOnFrame()
            End If
        End Get
    End Property

    Public ReadOnly Property getTotalFrames() As Integer
        Get
            If audio IsNot Nothing Then
                Return audio.GetTotalFrames()
            End If
        End Get
    End Property

    Public ReadOnly Property getAvgTimePerFrame() As Double
        Get
            If audio IsNot Nothing Then
                Return audio.AverageTimePerFrame
            End If
        End Get
    End Property

    Public ReadOnly Property isBusy() As Boolean
        Get
            ' This is True from RunWorkerAsync until the worker finishes, and it is the same test
            ' StartProcessing uses to refuse a second run.
            Return BackgroundWorker1.IsBusy
        End Get
    End Property

    Public ReadOnly Property DataFileName() As String
        Get
            Return m_dataFileName
        End Get
    End Property

    ''' <summary>
    ''' This defaults to -1 from its field. DoWork treats -1 as no chosen stream and then uses the
    ''' constructor overload that takes the enhanced-speech flag.
    ''' </summary>
    Public Property AudioStream() As Short
        Get
            Return m_audioStream
        End Get
        Set(ByVal value As Short)
            m_audioStream = value
        End Set
    End Property

    Public Property isEnhancedSpeech() As Boolean
        Get
            Return m_isEnhancedSpeech
        End Get
        Set(ByVal value As Boolean)
            m_isEnhancedSpeech = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region "Focus and Validation Handling"

    ' Trigger validation if the control loses focus. For VB6.
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' The helper is called when focus leaves the control so that a VB6 host sees validation
        ' happen.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ' Specify that internal changes can receive focus. For VB6.
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_DESTROY As Integer = 2
        Const WM_SETFOCUS As Integer = 7
        Const WM_PARENTNOTIFY As Integer = 528
        Const WM_LBUTTONDOWN As Integer = 513
        Const WM_RBUTTONDOWN As Integer = 516

        ' A VB6 host may give focus straight to the window, so Enter is raised by hand here.
        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New System.EventArgs())
        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso (m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN) AndAlso Not Me.ContainsFocus Then
            ' A left or right button press on a child window, while focus is outside this control,
            ' counts as entering it.
            Me.OnEnter(New System.EventArgs())
        ElseIf m.Msg = WM_DESTROY AndAlso Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
            ' Dispose of the control when its window is destroyed, otherwise the control stays in memory
            Me.Dispose()
            ' Disposal on WM_DESTROY is guarded so it does not run while the handle is being
            ' recreated or twice. A collection is then forced, and the base still gets the message
            ' below.
            GC.Collect()
        End If
        MyBase.WndProc(m)
    End Sub

    ' Validate when controls are added to the UserControl.
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Every child control added is wired to ValidationHandler, so its leave-style events can
        ' drive this control's validation.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Nothing happens while focus is still inside. Otherwise Leave is raised, and if
    ''' CausesValidation is set, Validating is raised too. A cancel sends focus back to the active
    ''' child, and otherwise Validated follows.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ContainsFocus Then
            Return
        End If

        Me.OnLeave(e)
        If CausesValidation Then
            Dim c As New System.ComponentModel.CancelEventArgs
            Me.OnValidating(c)
            If c.Cancel Then
                If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub

#End Region

#Region "Custom Code"
    ''' <summary>
    ''' These delegates give the signatures of the custom events exposed on the COM events
    ''' interface.
    ''' </summary>
    Public Delegate Sub StartEventHandler(ByVal simpleEventText As String)
    Public Delegate Sub FinishAsyncEventHandler(ByVal success As Boolean, ByVal numberOfFramesProcessed As Integer, ByVal audioDataFileName As String, ByVal speechDataFileName As String)
    Public Delegate Sub FailedEventHandler(ByVal failedEventText As String)
    Public Delegate Sub AudioDataReady(ByVal maxItems As Integer)

    ''' <summary>
    ''' StartEvent and FailedAsyncEvent are raised inside DoWork, on the worker thread.
    ''' FinishAsyncEvent is raised from RunWorkerCompleted.
    ''' </summary>
    Public Event StartEvent As StartEventHandler

    Public Event FinishAsyncEvent As FinishAsyncEventHandler
    Public Event FailedAsyncEvent As FailedEventHandler
    Public Event AudioDataReadyEvent As AudioDataReady
    Public Event WorkerIsBusy()
    Public Event SavingFile()

    Public Event FindStartEndSpeechFinished(ByVal speechDataFilename As String)

    ''' <summary>
    ''' This is replaced by each run in DoWork and is Nothing before the first run. The forwarding
    ''' properties read it.
    ''' </summary>
    Public WithEvents audio As clsAudioProcessor

    Private Sub InteropAudioLevel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Initialising audio..."
    End Sub
#End Region

    Private m_fileName As String
    Private m_dataFileName As String
    Private m_speechDataFileName As String
    Private m_frameRate As Single
    Private m_audioOnly As Boolean
    ''' <summary>
    ''' The value -1 means no audio stream was chosen.
    ''' </summary>
    Private m_audioStream As Int16 = -1
    Private m_totalFrames As Integer
    Private m_isEnhancedSpeech As Boolean

    ''' <summary>
    ''' The flag and the detection thresholds below are set only by StartProcessing and are read
    ''' only by the private FindStartEndSpeech overload.
    ''' </summary>
    Private m_findSpeech As Boolean
    'speech detection
    Private m_minDuration As Integer
    Private m_maxDuration As Integer
    Private m_minInterval As Integer
    Private m_speechGap As Integer
    Private m_volumeThreshold As Integer
    Private m_invalidThreshold As Integer

    ''' <summary>
    ''' Log appends to this file in the current user's application-data folder.
    ''' </summary>
    Private logFileName As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\log.txt"

    ''' <summary>
    ''' While a run is active the call only raises WorkerIsBusy, so its arguments are dropped and
    ''' the earlier settings stay. Otherwise the speech file name is reset, so a run without
    ''' detection reports Nothing for it.
    ''' </summary>
    Public Sub StartProcessing(ByVal fileName As String, ByVal frameRate As Single, ByVal audioOnly As Boolean, ByVal minDuration As Integer, ByVal maxDuration As Integer, ByVal minInterval As Integer, ByVal speechGap As Integer, ByVal volumeThreshold As Integer, ByVal invalidThreshold As Integer, Optional ByVal findSpeech As Boolean = False)
        Log("Init")
        If BackgroundWorker1.IsBusy Then
            RaiseEvent WorkerIsBusy()
        Else
            m_fileName = fileName
            m_frameRate = frameRate
            m_audioOnly = audioOnly
            m_findSpeech = findSpeech
            m_minDuration = minDuration
            m_maxDuration = maxDuration
            m_minInterval = minInterval
            m_speechGap = speechGap
            m_volumeThreshold = volumeThreshold
            m_invalidThreshold = invalidThreshold
            m_speechDataFileName = Nothing

            Log("Run")
            ' Both flags must be set before RunWorkerAsync, because ProgressChanged and Cancel
            ' depend on them.
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True

            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            Dim errMsg As String = ""
            Dim errStrace As String = ""
            ' With audio-only mode, or with no stream chosen (-1), the processor gets the
            ' enhanced-speech flag. Otherwise it gets the stream index. If construction fails, the
            ' failure text is built from errMsg and errStrace.
            If m_audioStream = -1 Or m_audioOnly Then
                audio = New clsAudioProcessor(m_fileName, m_audioOnly, m_frameRate, Me.BackgroundWorker1, e, m_isEnhancedSpeech, errMsg, errStrace)
            Else
                audio = New clsAudioProcessor(m_fileName, m_audioOnly, m_frameRate, Me.BackgroundWorker1, e, m_audioStream, errMsg, errStrace)
            End If

            If Not audio.failed Then
                ' The frame count is stored before Start is called.
                m_totalFrames = audio.GetTotalFrames

                ' After Start, WaitUntilDone keeps DoWork alive, so RunWorkerCompleted only fires
                ' once processing has ended.
                audio.Start()
                RaiseEvent StartEvent("Process starting")
                ' continue thread until audio processing is done
                audio.WaitUntilDone()
            Else
                ' Setting Cancel makes RunWorkerCompleted see Cancelled. A failed run therefore
                ' raises FailedAsyncEvent here and then FinishAsyncEvent(False, 0, "", "").
                e.Cancel = True
                RaiseEvent FailedAsyncEvent(errMsg + vbNewLine + errStrace)
            End If
        Catch ex As Exception
            ' A processor that throws fails the run the same way.
            e.Cancel = True
            RaiseEvent FailedAsyncEvent(ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' call to UpdateDisplay is wrapped in a "BeginInvoke"
        Try
            ' The update is posted to Label1's thread, and any exception from posting, such as one
            ' from a label without a handle, is ignored.
            Label1.BeginInvoke(Sub()
                                   UpdateDisplay(e.ProgressPercentage)
                               End Sub)
        Catch exp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A cancelled run skips logging, detection and saving. Otherwise success means SaveData
    ''' returned a non-empty name; for example, "" gives FinishAsyncEvent(False, frame count, "",
    ''' speech file). In every case the label is cleared and the processor and worker are disposed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        If e.Cancelled Then
            RaiseEvent FinishAsyncEvent(False, 0, "", "")
        Else
            Log("Finished")
            ' Detection runs only when enhanced speech and findSpeech are both set, and it reads
            ' the processor's integer data before SaveData is called.
            If m_isEnhancedSpeech AndAlso m_findSpeech Then

                FindStartEndSpeech(audio.audioIntegerData)

            End If

            'save data

            m_dataFileName = audio.SaveData()
            RaiseEvent FinishAsyncEvent(m_dataFileName.Length > 0, audio.audioFrame.Length, m_dataFileName, m_speechDataFileName)
        End If

        Label1.Text = ""

        'release resources
        If audio IsNot Nothing Then audio.Dispose()
        ' The worker is disposed after every completion, whether the run was cancelled or not.
        BackgroundWorker1.Dispose()

    End Sub

    ''' <summary>
    ''' The detector is built from the thresholds stored by StartProcessing. Each detected segment's
    ''' inTime and outTime are written in order to a new temp file, so 3 segments give in0, out0,
    ''' in1, out1, in2, out2. If a write fails, the name becomes "" while the file remains.
    ''' </summary>
    Private Overloads Sub FindStartEndSpeech(ByVal data() As Integer)
        Dim detector As New ActivityDetector(m_minDuration, m_maxDuration, m_minInterval, m_speechGap, m_volumeThreshold, m_invalidThreshold)
        Dim output As List(Of Subtitle) = detector.process(data)

        m_speechDataFileName = My.Computer.FileSystem.GetTempFileName()

        Using oFileStream As FileStream = New FileStream(m_speechDataFileName, FileMode.Create)
            Using oBinaryWriter As New BinaryWriter(oFileStream)
                Try
                    For c As Integer = 0 To output.Count - 1

                        oBinaryWriter.Write(output(c).inTime)
                        oBinaryWriter.Write(output(c).outTime)

                    Next
                Catch exp As Exception
                    m_speechDataFileName = ""
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The client supplies the thresholds here, but the file is written the same way as in the
    ''' private overload. The result overwrites m_speechDataFileName and is announced through
    ''' FindStartEndSpeechFinished, with "" after a write failure.
    ''' </summary>
    Public Overloads Sub FindStartEndSpeech(ByRef data() As Integer, ByVal minDur As Integer, ByVal maxDur As Integer, ByVal minInt As Integer, ByVal speechGap As Integer, ByVal volThreshold As Integer, ByVal invalidThreshold As Integer)
        Dim detector As New ActivityDetector(minDur, maxDur, minInt, speechGap, volThreshold, invalidThreshold)
        Dim output As List(Of Subtitle) = detector.process(data)

        m_speechDataFileName = My.Computer.FileSystem.GetTempFileName()

        Using oFileStream As FileStream = New FileStream(m_speechDataFileName, FileMode.Create)
            Using oBinaryWriter As New BinaryWriter(oFileStream)
                Try
                    For c As Integer = 0 To output.Count - 1

                        oBinaryWriter.Write(output(c).inTime)
                        oBinaryWriter.Write(output(c).outTime)

                    Next
                Catch exp As Exception
                    m_speechDataFileName = ""
                End Try
            End Using
        End Using
        RaiseEvent FindStartEndSpeechFinished(m_speechDataFileName)
    End Sub

    Public Sub Cancel()
        ' This only sets the worker's CancellationPending flag. The run stops only if the running
        ' work checks that flag.
        BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub UpdateDisplay(ByVal progress As Integer)
        ' For files ending in "wav" the percentage is halved. The result is assigned back to an
        ' Integer with banker's rounding, so 80 becomes 40 and 45 becomes 22.
        If m_fileName.ToLower.EndsWith("wav") Then
            progress = progress / 2 'since the first half of the action is to process audio for wav files'
        End If
        ' The label wording depends on the enhanced-speech mode, and only the standard mode
        ' mentions Esc.
        If Not m_isEnhancedSpeech Then
            Label1.Text = "Processing audio " & progress & "% (Esc to cancel)"
        Else
            Label1.Text = "Getting frequency levels " & progress & "%"
        End If

    End Sub

    Public Sub Terminate()
        ' COM clients can call this to dispose the control explicitly.
        Me.Dispose()
    End Sub

    Public Sub Log(ByVal text As String)
        ' Each call opens the log file for appending, writes one line with the current time and
        ' the text, and closes it again.
        Dim logFile As New System.IO.StreamWriter(logFileName, True)
        logFile.WriteLine(Now() & "   " & text)
        logFile.Close()
    End Sub

End Class
