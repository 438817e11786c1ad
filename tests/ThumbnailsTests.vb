Imports System.IO
Imports InteropThumbnails

Public Class ThumbnailsTests

    ' A 5 s clip at 25 frames a second, so frame k after 2.0 s lies at 2.0 + k * 0.04 s.
    Private Shared ReadOnly Clip As String = MakeClip()

    Private Shared Function MakeClip(Optional ByVal options As String = "", Optional ByVal extension As String = ".mp4") As String
        Dim file = Path.Combine(Path.GetTempPath(), "thumbs-" & Guid.NewGuid().ToString("N") & extension)
        ' -nostdin keeps ffmpeg from waiting on console input and -y overwrites without asking.
        ' The lavfi testsrc source generates the 5 s, 320x240, 25 frame-a-second pattern with no
        ' input file. The options land directly before the file name, so a caller's options must
        ' end with a space. WaitForExit blocks until the clip is fully written, so OpenFile never
        ' sees a partial file.
        Process.Start(New ProcessStartInfo("ffmpeg", "-nostdin -loglevel error -y -f lavfi -i testsrc=d=5:s=320x240:r=25 " & options & file) With {.UseShellExecute = False}).WaitForExit()
        Return file
    End Function

    ''' <summary>
    ''' Each test gets a freshly shown control that has opened the shared clip, or the given file.
    ''' The test fails here if opening fails.
    ''' </summary>
    Private Function Strip(Optional ByVal file As String = Nothing) As InteropThumbnails.InteropThumbnails
        Dim thumbs = TestUi.Show(New InteropThumbnails.InteropThumbnails())
        Assert.True(thumbs.OpenFile(If(file, Clip)))
        Return thumbs
    End Function

    ''' <summary>Grabs from pos and pumps messages until BitmapsReady has selected the middle panel.</summary>
    Private Function Grab(ByVal thumbs As InteropThumbnails.InteropThumbnails, ByVal pos As Double) As List(Of ImagePanel)
        thumbs.GetBitmaps(pos)
        ' The grab completes asynchronously, so messages are pumped until the control selects
        ' panel 10, the middle of the 21. Reading the panels earlier could find them still empty.
        ' The panel list is private and is read through TestUi.Field.
        TestUi.PumpUntil(Function() thumbs.selected = 10, 30)
        Return TestUi.Field(Of List(Of ImagePanel))(thumbs, "picPanel")
    End Function

    ''' <summary>
    ''' Each image is encoded as BMP and then Base64, so two panels compare equal only when their
    ''' pixel bytes match.
    ''' </summary>
    Private Function Pixels(ByVal image As Image) As String
        Using ms As New MemoryStream()
            image.Save(ms, Imaging.ImageFormat.Bmp)
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    <Fact>
    Public Sub OpenFileAcceptsAClipAndRefusesAMissingFile()
        Dim thumbs = Strip()
        Assert.False(thumbs.OpenFile(Path.Combine(Path.GetTempPath(), "no-such-clip.mp4")))
    End Sub

    <Fact>
    Public Sub GetBitmapsFillsEveryPanelWithItsOwnFrameAndSelectsTheMiddle()
        Dim panels = Grab(Strip(), 2.0)
        Assert.Equal(21, panels.Count)
        ' 21 distinct encodings means no two panels show the same frame.
        Assert.Equal(21, panels.Select(Function(p) Pixels(p.BackgroundImage)).Distinct().Count())
        ' Exactly one panel is selected, and it is the middle one.
        Assert.Equal({10}, Enumerable.Range(0, 21).Where(Function(i) panels(i).isSelected))
    End Sub

    <Fact>
    Public Sub GrabNearTheEndAfterAFullOneFillsOnlyTheFramesLeft()
        Dim thumbs = Strip()
        Dim panels = Grab(thumbs, 2.0)
        ' Frames fall on multiples of 0.04 s, so the first frame at or after 4.5 is at 4.52. The
        ' clip's last frame is frame 124, at 4.96. That leaves 12 frames, at 4.52 to 4.96.
        thumbs.GetBitmaps(4.5)
        ' The frames of the first grab are disposed: until the new ones are in, no panel shows one.
        Assert.All(panels, Sub(p) Assert.Null(p.BackgroundImage))
        ' Even with only 12 frames loaded, selection still lands on panel 10.
        TestUi.PumpUntil(Function() panels(10).isSelected, 30)
        Assert.Equal(12, panels.Where(Function(p) p.BackgroundImage IsNot Nothing).Count())
        ' Panels 12 to 20 have no frame left to show and stay blank.
        Assert.All(panels.Skip(12), Sub(p) Assert.Null(p.BackgroundImage))
        Assert.Equal(4.52, panels(0).SampleTime, 3)
        Assert.Equal(4.96, panels(11).SampleTime, 3)
    End Sub

    <Fact>
    Public Sub MouseDownOnAPanelRaisesThumbClickWithThatFramesTimes()
        Dim thumbs = Strip()
        Dim panels = Grab(thumbs, 2.0)
        Dim clicks As New List(Of String)
        ' Invariant culture keeps the decimal separator a dot on any machine, so the expected
        ' strings match everywhere.
        AddHandler thumbs.ThumbClick, Sub(index, sampleTime, seconds, left) clicks.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1:0.00} {2:0.00} {3}", index, sampleTime, seconds, left))
        ' Panel 4 holds frame 4 after 2.0 s, at 2.0 + 4 * 0.04 = 2.16. A left click reports True.
        TestUi.ClickAt(panels(4), New Point(5, 5))
        ' Panel 20 holds the frame at 2.80. The right button reports False.
        TestUi.ClickAt(panels(20), New Point(5, 5), MouseButtons.Right)
        Assert.Equal({"4 2.16 2.16 True", "20 2.80 2.80 False"}, clicks)
        ' A click also moves the selection, so the last click leaves panel 20 selected.
        Assert.Equal(20, thumbs.selected)

        ' Before a file is opened, clicks are ignored.
        Dim unopened = TestUi.Show(New InteropThumbnails.InteropThumbnails())
        AddHandler unopened.ThumbClick, Sub(index, sampleTime, seconds, left) clicks.Add("unopened")
        TestUi.ClickAt(TestUi.Field(Of List(Of ImagePanel))(unopened, "picPanel")(0), New Point(5, 5))
        ' The count is still two, so the unopened control raised nothing.
        Assert.Equal(2, clicks.Count)
    End Sub

    <Fact>
    Public Sub TimesCountFromTheStartOfAClipWhoseTimestampsStartLater()
        ' An MPEG-TS file's timestamps start at about 1.4 s.
        Dim panels = Grab(Strip(MakeClip("-c:v mpeg2video ", ".ts")), 2.0)
        ' Times count from the clip's own start, so a grab at 2.0 reports 2.0 and does not add the
        ' start offset.
        Assert.Equal(2.0, panels(0).SampleTime, 3)
        Assert.Equal(2.0, panels(0).CurrentPosition, 3)
    End Sub

    <Fact>
    Public Sub FramesReachThePanelsOnTheControlsThread()
        ' Where cross-thread calls are checked, as under a debugger, a panel touched from the
        ' grabbing thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Dim panels = Grab(Strip(), 2.0)
            Assert.Equal(2.0, panels(0).CurrentPosition, 3)
            Assert.Equal(2.8, panels(20).CurrentPosition, 3)
        Finally
            ' CheckForIllegalCrossThreadCalls is shared by all controls in the process, so it is
            ' reset even when the test fails. Otherwise it would leak into later tests.
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub AResizeReleasesThePanelsItReplaces()
        Dim thumbs = TestUi.Show(New InteropThumbnails.InteropThumbnails())
        Dim first = TestUi.Field(Of List(Of ImagePanel))(thumbs, "picPanel")(0)
        ' Changing the width rebuilds the panel row. The panel that was replaced must be disposed.
        thumbs.Width += 21
        Assert.True(first.IsDisposed)
    End Sub

    <Fact>
    Public Sub GetPositionReadsWhatSetPositionSet()
        ' The control is never shown here, so position works without a window. Before any file is
        ' opened it reads 0.0.
        Dim thumbs = New InteropThumbnails.InteropThumbnails()
        Assert.Equal(0.0, thumbs.GetPosition())
        Assert.True(thumbs.OpenFile(Clip))
        thumbs.SetPosition(3.5)
        Assert.Equal(3.5, thumbs.GetPosition())
    End Sub

    <Fact>
    Public Sub ClearAndDestroyEmptyTheStrip()
        ' The same checks run once for Clear and once for Destroy. Both must keep all 21 panels
        ' but leave them blank and unselected.
        For Each empty As Action(Of InteropThumbnails.InteropThumbnails) In {Sub(t) t.Clear(), Sub(t) t.Destroy()}
            Dim thumbs = Strip()
            Grab(thumbs, 2.0)
            empty(thumbs)
            Dim panels = TestUi.Field(Of List(Of ImagePanel))(thumbs, "picPanel")
            Assert.Equal(21, panels.Count)
            Assert.All(panels, Sub(p)
                                   Assert.Null(p.BackgroundImage)
                                   Assert.False(p.isSelected)
                               End Sub)
        Next
    End Sub

End Class
