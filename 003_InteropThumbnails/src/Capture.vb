Imports System.Diagnostics
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Grabs consecutive frames of a video file for the thumbnail strip. The frames are decoded by
''' ffmpeg, and the file is checked by ffprobe, both run as processes. Start grabs the frames on a
''' worker thread and raises BitmapsReady there once they are in.
''' </summary>
Public Class Capture
    Implements IDisposable

    Public Event BitmapsReady()

    Public failed As Boolean
    Public isLocked As Boolean
    Public wantBitmaps As Boolean
    Public listBitmaps As New List(Of Bitmap)
    ''' <summary>Seconds from the start of the media, one entry per frame.</summary>
    Public listSampleTimes As New List(Of Double)
    ''' <summary>100-ns units, one entry per frame.</summary>
    Public listPositions As New List(Of Long)

    Dim m_fileName As String
    Dim m_count As Integer
    Dim m_position As Double
    Dim m_process As Process

    Public Sub New(ByVal fileName As String, ByVal count As Integer, ByVal mediaType As String)
        m_fileName = fileName
        m_count = count
        ' The file opens when ffprobe finds a video stream in it.
        Try
            Dim probe = Process.Start(NewStartInfo("ffprobe", "-v error -select_streams v:0 -show_entries stream=codec_type -of csv=p=0 " & Quote(fileName)))
            Dim output = probe.StandardOutput.ReadToEnd()
            probe.WaitForExit()
            failed = (probe.ExitCode <> 0 OrElse Not output.Contains("video"))
        Catch ex As Exception
            failed = True
        End Try
    End Sub

    Public Sub SetPositionSeeking(ByVal seconds As Double)
        m_position = seconds
    End Sub

    Public Function GetPositionSeeking() As Double
        Return m_position
    End Function

    ''' <summary>
    ''' Grabs count frames from the seek position, while wantBitmaps is set and no grab runs.
    ''' </summary>
    Public Sub Start()
        If failed OrElse isLocked OrElse Not wantBitmaps Then
            Exit Sub
        End If
        isLocked = True
        Dim worker As New Thread(AddressOf Grab)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Grab()
        Dim times As New List(Of Double)
        Try
            Dim args = String.Format(CultureInfo.InvariantCulture, "-hide_banner -nostdin -copyts -start_at_zero -ss {0} -i {1} -an -sn -frames:v {2} -vf showinfo -f image2pipe -c:v bmp -", m_position, Quote(m_fileName), m_count)
            Dim info = NewStartInfo("ffmpeg", args)
            info.RedirectStandardError = True
            m_process = Process.Start(info)
            ' showinfo writes each frame's time to stderr.
            AddHandler m_process.ErrorDataReceived, Sub(sender, e)
                                                        Dim m = Regex.Match(If(e.Data, ""), "pts_time:\s*(-?[\d.]+)")
                                                        If m.Success Then
                                                            SyncLock times
                                                                times.Add(Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture))
                                                            End SyncLock
                                                        End If
                                                    End Sub
            m_process.BeginErrorReadLine()
            ' Each frame is one .bmp, whose header holds its size in bytes.
            Dim stream = m_process.StandardOutput.BaseStream
            Dim bitmaps As New List(Of Bitmap)
            Dim header(13) As Byte
            Do While ReadFully(stream, header, 0, 14)
                Dim data(BitConverter.ToInt32(header, 2) - 1) As Byte
                Array.Copy(header, data, 14)
                If Not ReadFully(stream, data, 14, data.Length - 14) Then
                    Exit Do
                End If
                bitmaps.Add(New Bitmap(New MemoryStream(data)))
            Loop
            m_process.WaitForExit()
            listSampleTimes.Clear()
            listPositions.Clear()
            For i = 0 To Math.Min(bitmaps.Count, times.Count) - 1
                listBitmaps.Add(bitmaps(i))
                listSampleTimes.Add(times(i))
                listPositions.Add(CLng(times(i) * 10000000))
            Next
        Catch ex As Exception
        End Try
        Try
            RaiseEvent BitmapsReady()
        Finally
            isLocked = False
        End Try
    End Sub

    ''' <summary>
    ''' Stops a grab that still runs, without waiting for it. The frames already read stay.
    ''' </summary>
    Public Sub Pause()
        Try
            If m_process IsNot Nothing AndAlso Not m_process.HasExited Then
                m_process.Kill()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pause()
        For Each bmp In listBitmaps
            bmp.Dispose()
        Next
        listBitmaps.Clear()
        listSampleTimes.Clear()
        listPositions.Clear()
    End Sub

    Private Shared Function NewStartInfo(ByVal program As String, ByVal args As String) As ProcessStartInfo
        Dim info As New ProcessStartInfo(program, args)
        info.UseShellExecute = False
        info.CreateNoWindow = True
        info.RedirectStandardOutput = True
        Return info
    End Function

    Private Shared Function Quote(ByVal fileName As String) As String
        Return """" & fileName & """"
    End Function

    Private Shared Function ReadFully(ByVal stream As Stream, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Boolean
        Do While count > 0
            Dim n = stream.Read(buffer, offset, count)
            If n = 0 Then
                Return False
            End If
            offset += n
            count -= n
        Loop
        Return True
    End Function

End Class
