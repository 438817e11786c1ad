Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

''' <summary>
''' Measures a media file's audio frame by frame. ffmpeg (run as a process) decodes the chosen
''' audio stream to 16-bit stereo PCM, and each video frame's span of samples goes to OnFrame with
''' the RMS and peak of each channel and its start and stop times in seconds, as the AudioLevel
''' filter's _IAudioEvents.OnFrame (007) gives them. Levels are in sample units (0 to 32768).
''' </summary>
Public Class clsAudioProcessor
    Implements IDisposable

    Private Const SampleRate As Integer = 48000

    ''' <summary>One entry per video frame, as OnFrame gave it.</summary>
    Public Structure FrameLevels
        Public RMSLeft, RMSRight, PeakLeft, PeakRight As Integer
        Public tStart, tStop As Double
    End Structure

    Public failed As Boolean
    ''' <summary>Filled when the whole file is done; Nothing after a cancel.</summary>
    Public audioFrame() As FrameLevels
    ''' <summary>The envelope ActivityDetector reads: the louder channel's RMS of each frame.</summary>
    Public audioIntegerData() As Integer

    Private m_fileName As String
    Private m_frameRate As Single
    Private m_stream As String
    Private m_isEnhancedSpeech As Boolean
    Private m_worker As BackgroundWorker
    Private m_workArgs As DoWorkEventArgs
    Private m_duration As Double
    Private m_process As Process
    Private m_samplesRead As Long
    Private m_lastStop As Double
    Private m_frames As New List(Of FrameLevels)
    Private m_envelope As New List(Of Integer)
    Private m_onFrame As AudioLevelLib._IAudioEvents_OnFrameEventHandler = AddressOf OnFrame

    ' the frame being summed
    Private m_frameStart As Long
    Private m_sumLeft, m_sumRight As Double
    Private m_peakLeft, m_peakRight As Integer

    Public Sub New(ByVal fileName As String, ByVal audioOnly As Boolean, ByVal frameRate As Single, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByVal isEnhancedSpeech As Boolean, ByRef errMsg As String, ByRef errStrace As String)
        m_isEnhancedSpeech = isEnhancedSpeech
        Open(fileName, frameRate, worker, e, 0, errMsg, errStrace)
    End Sub

    Public Sub New(ByVal fileName As String, ByVal audioOnly As Boolean, ByVal frameRate As Single, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByVal audioStream As Short, ByRef errMsg As String, ByRef errStrace As String)
        Open(fileName, frameRate, worker, e, audioStream, errMsg, errStrace)
    End Sub

    ''' <summary>
    ''' Asks ffprobe for the duration and for the audio stream (the audioStream-th, counted from
    ''' 0); sets failed when either cannot be had.
    ''' </summary>
    Private Sub Open(ByVal fileName As String, ByVal frameRate As Single, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByVal audioStream As Short, ByRef errMsg As String, ByRef errStrace As String)
        m_fileName = fileName
        m_frameRate = frameRate
        m_worker = worker
        m_workArgs = e
        m_stream = "0:a:" & audioStream
        Try
            Dim probe As Process = RunTool("ffprobe", "-v error -select_streams a:" & audioStream & " -show_entries stream=index:format=duration -of csv=p=0 """ & fileName & """", True)
            Dim lines() As String = probe.StandardOutput.ReadToEnd().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim problem As String = probe.StandardError.ReadToEnd().Trim()
            probe.WaitForExit()
            If probe.ExitCode <> 0 OrElse lines.Length < 2 Then
                Throw New IOException("Cannot open the audio of " & fileName & ": " & If(problem = "", "no audio stream " & audioStream, problem))
            End If
            Double.TryParse(lines(lines.Length - 1).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, m_duration)
        Catch ex As Exception
            failed = True
            errMsg = ex.Message
            errStrace = ex.StackTrace
        End Try
    End Sub

    Private Shared Function RunTool(ByVal tool As String, ByVal arguments As String, ByVal readErrors As Boolean) As Process
        Dim info As New ProcessStartInfo(tool, arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = readErrors
        Return Process.Start(info)
    End Function

    Public Function GetTotalFrames() As Integer
        Return CInt(m_duration * m_frameRate)
    End Function

    ''' <summary>
    ''' Starts decoding. Enhanced speech keeps the speech band (300-3400 Hz) only, so the levels
    ''' follow voices rather than music or rumble.
    ''' </summary>
    Public Sub Start()
        Dim speechBand As String = If(m_isEnhancedSpeech, " -af highpass=f=300,lowpass=f=3400", "")
        m_process = RunTool("ffmpeg", "-nostdin -v error -i """ & m_fileName & """ -map " & m_stream & " -ac 2 -ar " & SampleRate & speechBand & " -f s16le -", False)
    End Sub

    ''' <summary>
    ''' Reads the decoded samples on the calling (worker) thread until the file ends or the worker
    ''' is cancelled, reporting progress as it goes.
    ''' </summary>
    Public Sub WaitUntilDone()
        Dim pcm As Stream = m_process.StandardOutput.BaseStream
        Dim buffer(65535) As Byte
        Dim kept, progress As Integer
        Do
            Dim n As Integer = pcm.Read(buffer, kept, buffer.Length - kept)
            If n <= 0 Then Exit Do
            n += kept
            kept = n Mod 4
            For i As Integer = 0 To n - kept - 4 Step 4
                AddSample(BitConverter.ToInt16(buffer, i), BitConverter.ToInt16(buffer, i + 2))
            Next
            Array.Copy(buffer, n - kept, buffer, 0, kept)
            If m_worker.CancellationPending Then
                m_workArgs.Cancel = True
                m_process.Kill()
                Return
            End If
            Dim percent As Integer = GetProgress()
            If percent <> progress Then
                progress = percent
                m_worker.ReportProgress(progress)
            End If
        Loop
        If m_samplesRead > m_frameStart Then EndFrame()
        m_process.WaitForExit()
        audioFrame = m_frames.ToArray()
        audioIntegerData = m_envelope.ToArray()
    End Sub

    Private Sub AddSample(ByVal left As Integer, ByVal right As Integer)
        m_sumLeft += left * left
        m_sumRight += right * right
        m_peakLeft = Math.Max(m_peakLeft, Math.Abs(left))
        m_peakRight = Math.Max(m_peakRight, Math.Abs(right))
        m_samplesRead += 1
        ' frame k ends at sample (k + 1) * SampleRate / frameRate
        If m_samplesRead >= Math.Floor(CDbl(m_frames.Count + 1) * SampleRate / m_frameRate) Then EndFrame()
    End Sub

    Private Sub EndFrame()
        Dim count As Long = m_samplesRead - m_frameStart
        m_onFrame(CInt(Math.Sqrt(m_sumLeft / count)), CInt(Math.Sqrt(m_sumRight / count)), m_peakLeft, m_peakRight, m_frameStart / SampleRate, m_samplesRead / SampleRate)
        m_frameStart = m_samplesRead
        m_sumLeft = 0 : m_sumRight = 0 : m_peakLeft = 0 : m_peakRight = 0
    End Sub

    ''' <summary>Takes one frame's levels, in the shape of _IAudioEvents.OnFrame.</summary>
    Private Sub OnFrame(ByVal RMSLeft As Integer, ByVal RMSRight As Integer, ByVal PeakLeft As Integer, ByVal PeakRight As Integer, ByVal tStart As Double, ByVal tStop As Double)
        m_frames.Add(New FrameLevels With {.RMSLeft = RMSLeft, .RMSRight = RMSRight, .PeakLeft = PeakLeft, .PeakRight = PeakRight, .tStart = tStart, .tStop = tStop})
        m_envelope.Add(Math.Max(RMSLeft, RMSRight))
        m_lastStop = tStop
    End Sub

    Public Function GetProgress() As Integer
        If m_duration <= 0 Then Return 0
        Return CInt(Math.Min(100, GetPosition() * 100 / m_duration))
    End Function

    Public Function CanGetCurrentPosSeeking() As Boolean
        Return m_process IsNot Nothing
    End Function

    Public Function CanGetDurationSeeking() As Boolean
        Return m_duration > 0
    End Function

    ''' <summary>Seconds decoded so far.</summary>
    Public Function GetPosition() As Double
        Return m_samplesRead / SampleRate
    End Function

    ''' <summary>Seconds.</summary>
    Public Function GetDuration() As Double
        Return m_duration
    End Function

    ''' <summary>The decoded position in 100-ns units, as seeking positions are given.</summary>
    Public Function GetPositionSeeking() As Double
        Return GetPosition() * 10000000.0
    End Function

    ''' <summary>Stop time, in seconds, of the last frame OnFrame took.</summary>
    Public Function GetPositionFromOnFrame() As Double
        Return m_lastStop
    End Function

    ''' <summary>Seconds per video frame.</summary>
    Public ReadOnly Property AverageTimePerFrame() As Double
        Get
            Return 1 / m_frameRate
        End Get
    End Property

    ''' <summary>
    ''' Writes RMSLeft, RMSRight, PeakLeft and PeakRight of every frame as Int32 to a temporary
    ''' file and returns its path; "" when there is nothing to write or it cannot be written.
    ''' </summary>
    Public Function SaveData() As String
        Try
            Dim name As String = Path.GetTempFileName()
            Using writer As New BinaryWriter(New FileStream(name, FileMode.Create))
                For Each f As FrameLevels In audioFrame
                    writer.Write(f.RMSLeft) : writer.Write(f.RMSRight)
                    writer.Write(f.PeakLeft) : writer.Write(f.PeakRight)
                Next
            End Using
            Return name
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_process IsNot Nothing Then
            If Not m_process.HasExited Then m_process.Kill()
            m_process.Dispose()
            m_process = Nothing
        End If
    End Sub
End Class
