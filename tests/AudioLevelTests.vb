Imports System.IO
Imports InteropAudioProcessor

''' <summary>
''' Each test shows an InteropAudioLevel through TestUi and records its events as strings in a
''' shared list, so the assertions can check both the order and the payload of what the control
''' reported.
''' </summary>
Public Class AudioLevelTests

    ''' <summary>5 s at 48 kHz: 1 kHz tone bursts from 1 to 2 s and from 3 to 4 s, silence between.</summary>
    Private Shared Function MakeWav() As String
        ' The name is fixed, so every call overwrites the same file in the temp folder; the -y
        ' flag lets ffmpeg replace it without prompting.
        Dim file As String = Path.Combine(Path.GetTempPath(), "bursts.wav")
        ' The gte/lt products are 1 only inside [1,2) and [3,4), gating the 0.5-amplitude sine;
        ' commas inside the lavfi expression are backslash-escaped so the filter parser does not
        ' split on them, and the test needs ffmpeg on the PATH.
        Using ffmpeg As Process = Process.Start("ffmpeg", "-v error -y -f lavfi -i ""aevalsrc=0.5*sin(2*PI*1000*t)*(gte(t\,1)*lt(t\,2)+gte(t\,3)*lt(t\,4)):s=48000:d=5"" """ & file & """")
            ffmpeg.WaitForExit()
        End Using
        Return file
    End Function

    ''' <summary>The speech file's Int32 pairs as "in-out in-out ...".</summary>
    Private Shared Function Pairs(ByVal file As String) As String
        Dim b As Byte() = IO.File.ReadAllBytes(file)
        ' Each 8-byte record holds two Int32 values read in machine byte order, and integer
        ' division drops any trailing partial record; a 16-byte file holding 25, 50, 75, 100 gives
        ' "25-50 75-100".
        Return String.Join(" ", Enumerable.Range(0, b.Length \ 8).Select(Function(i) BitConverter.ToInt32(b, i * 8) & "-" & BitConverter.ToInt32(b, i * 8 + 4)))
    End Function

    ''' <summary>Pumps the UI thread, where the worker reports, until done.</summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' A False from PumpUntil becomes a test failure instead of a silent return with the work
        ' unfinished.
        Assert.True(TestUi.PumpUntil(done, 30))
    End Sub

    Private Shared Function Started(ByVal events As List(Of String)) As InteropAudioLevel
        Dim level = TestUi.Show(New InteropAudioLevel())
        AddHandler level.StartEvent, Sub(text) events.Add("Start")
        ' The four arguments are joined with "|" so that one string comparison checks the whole
        ' result; Nothing file names join as empty text, so a failed or cancelled run reads
        ' "False|0||".
        AddHandler level.FinishAsyncEvent, Sub(ok, frames, dataFile, speechFile) events.Add(String.Join("|", ok, frames, dataFile, speechFile))
        AddHandler level.FailedAsyncEvent, Sub(text) events.Add("Failed " & text)
        AddHandler level.WorkerIsBusy, Sub() events.Add("Busy")
        Return level
    End Function

    <Fact>
    Public Sub StartProcessingFindsTheToneBurstsAsSpeech()
        Dim events As New List(Of String)
        Dim level = Started(events)
        level.isEnhancedSpeech = True
        ' Five seconds come back as 125 frames, 25 per second, so the bursts at 1 to 2 s and 3 to
        ' 4 s should land at frames 25-50 and 75-100.
        level.StartProcessing(MakeWav(), 25, True, 5, 100, 2, 3, 1000, 1, True)
        WaitFor(Function() events.Count = 2)
        Assert.Equal("Start", events(0))
        Dim finish As String() = events(1).Split("|"c)
        Assert.Equal({"True", "125"}, finish.Take(2))
        ' The data file is expected to hold 16 bytes per frame: 125 frames give 2000 bytes.
        Assert.Equal(125 * 16, New FileInfo(finish(2)).Length)
        Assert.Equal("25-50 75-100", Pairs(finish(3)))
    End Sub

    <Fact>
    Public Sub SecondStartWhileBusyIsRefusedAndCancelEndsTheRun()
        Dim events As New List(Of String)
        Dim level = Started(events)
        Dim wav As String = MakeWav()
        level.StartProcessing(wav, 25, True, 5, 100, 2, 3, 1000, 1)
        ' The first run is still working, so this call should only raise WorkerIsBusy, and that
        ' event must be recorded before the cancelled run finishes.
        level.StartProcessing(wav, 25, True, 5, 100, 2, 3, 1000, 1)
        level.Cancel()
        WaitFor(Function() events.Contains("False|0||"))
        Assert.Equal("Busy", events(0))
    End Sub

    <Fact>
    Public Sub AMissingFileFails()
        Dim events As New List(Of String)
        ' No such path exists, so the Failed text has to arrive before the finish event that
        ' reports False and zero frames.
        Started(events).StartProcessing("/nowhere/missing.wav", 25, True, 5, 100, 2, 3, 1000, 1)
        WaitFor(Function() events.Contains("False|0||"))
        Assert.StartsWith("Failed Cannot open the audio of /nowhere/missing.wav", events(0))
    End Sub

    <Fact>
    Public Sub FindStartEndSpeechWritesThePairsOfAnEnvelope()
        Dim level = TestUi.Show(New InteropAudioLevel())
        Dim file As String = Nothing
        ' No wait follows, so FindStartEndSpeech must raise this event before it returns, or file
        ' would still be Nothing at the assertion.
        AddHandler level.FindStartEndSpeechFinished, Sub(name) file = name
        ' With 1000 inside the spans and 0 outside, the 500 argument lies between the two levels
        ' and the spans have every other rule satisfied, so the pairs come back unchanged.
        level.FindStartEndSpeech(Envelope("10-30 50-70"), 5, 100, 2, 3, 500, 1)
        Assert.Equal("10-30 50-70", Pairs(file))
    End Sub

    ''' <summary>80 frames, 1000 inside the given spans (start-end, end excluded), 0 elsewhere.</summary>
    Private Shared Function Envelope(ByVal spans As String) As Integer()
        Dim data(79) As Integer
        For Each span As String In spans.Split(" "c)
            Dim ends As String() = span.Split("-"c)
            ' The end is excluded: "10-12" sets only frames 10 and 11, and any index past 79 would
            ' overflow the array.
            For i As Integer = CInt(ends(0)) To CInt(ends(1)) - 1
                data(i) = 1000
            Next
        Next
        Return data
    End Function

    ''' <summary>
    ''' Worked rows: in "10-70", a cut at maxDuration 30 ends the first span at 10+30=40, and
    ''' minInterval 2 starts the next at 42; in row three the gap from 30 to 35 is under 8, so the
    ''' first span ends at 35-8=27; in row four the gap of 5 is below the invalid value 10, so 10-60
    ''' is one span.
    ''' </summary>
    <Theory>
    <InlineData("10-12", 5, 100, 2, 1, "10-16")>
    <InlineData("10-70", 5, 30, 2, 1, "10-40 42-70")>
    <InlineData("10-30 35-60", 5, 100, 8, 1, "10-27 35-60")>
    <InlineData("10-30 35-60", 5, 100, 2, 10, "10-60")>
    <InlineData("10-30 35-40", 10, 100, 2, 1, "10-30 35-46")>
    Public Sub ActivityDetectorRules(ByVal sound As String, ByVal minDur As Integer, ByVal maxDur As Integer, ByVal minInt As Integer, ByVal invalid As Integer, ByVal expected As String)
        ' short sound held for minDuration; long sound cut at maxDuration; gap widened to minInterval; gap under invalidThreshold merged;
        ' a short sound soon after another, with none close behind it, kept
        Dim found = New ActivityDetector(minDur, maxDur, minInt, 3, 500, invalid).process(Envelope(sound))
        ' Each detected segment prints as inTime-outTime, the same shape Envelope reads.
        Assert.Equal(expected, String.Join(" ", found.Select(Function(s) s.inTime & "-" & s.outTime)))
    End Sub

End Class
