Imports System.Drawing.Imaging
Imports System.IO

''' <summary>008_optimise: the built program run as its caller runs it, on bitmaps and a .sbs list made here.</summary>
Public Class OptimiseTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so every test gets its own fresh
    ''' temporary folder.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly List As String = Path.Combine(Folder, "list.sbs")
    ''' <summary>
    ''' The working folder for the launched program; only the test that changes it is affected,
    ''' because the instance is per test.
    ''' </summary>
    Private RunIn As String = Folder

    Private Shared ReadOnly LightGrey As Color = Color.FromArgb(243, 243, 243)

    ''' <summary>Saves a 24-bit bitmap filled with the colours as equal vertical stripes.</summary>
    Private Function MakeBitmap(ByVal name As String, ByVal w As Integer, ByVal h As Integer, ByVal ParamArray colours As Color()) As String
        Using b As New Bitmap(w, h, PixelFormat.Format24bppRgb)
            For x As Integer = 0 To w - 1
                For y As Integer = 0 To h - 1
                    ' x * colours.Length \ w picks the stripe. For 64 wide with three colours, x 0
                    ' to 21 gives colour 0, x 22 to 42 gives colour 1 and x 43 to 63 gives colour
                    ' 2.
                    b.SetPixel(x, y, colours(x * colours.Length \ w))
                Next
            Next
            b.Save(Path.Combine(Folder, name), ImageFormat.Bmp)
        End Using
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>A frame row: file, in and out time, position, outline flag 0.</summary>
    Private Shared Function Row(ByVal name As String, ByVal x As Integer, ByVal y As Integer) As String
        ' Fields are tab-separated and the in and out times are fixed at 100 and 200, so only the
        ' file and position vary between rows.
        Return String.Join(vbTab, name, "100", "200", x, y, "0")
    End Function

    Private Sub Run(ByVal ParamArray args As String())
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "optimise.exe")
        ' The program is started through mono with the executable path quoted. The arguments are
        ' joined with single spaces, so none of them may contain a space.
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & String.Join(" ", args)) With {.UseShellExecute = False, .WorkingDirectory = RunIn}
        Using p As Process = Process.Start(info)
            ' A message box would keep it open: that counts as a failure.
            If Not p.WaitForExit(30000) Then p.Kill() : Assert.Fail("optimise did not finish")
        End Using
    End Sub

    Private Function Result(ByVal name As String) As Bitmap
        Return New Bitmap(Path.Combine(Folder, name))
    End Function

    <Fact>
    Public Sub ListRunHalvesEveryListedBitmap()
        MakeBitmap("a.bmp", 64, 48, Color.Red)
        MakeBitmap("b.bmp", 40, 30, Color.Red)
        ' The row names sub\b.bmp while the bitmap lies in the folder itself, and the test expects
        ' b.bmp there to be halved all the same.
        File.WriteAllLines(List, {"// frames", "**" & vbTab & "320" & vbTab & "240", Row("a.bmp", 10, 20), Row("sub\b.bmp", 0, 0)})
        Run(List, "1", "7", "0", "1")
        Using a As Bitmap = Result("a.bmp"), b As Bitmap = Result("b.bmp")
            Assert.Equal(New Size(32, 24), a.Size)
            Assert.Equal(New Size(20, 15), b.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ListRunFromAFolderItCannotWriteInStillConvertsTheFrames()
        MakeBitmap("a.bmp", 64, 48, Color.Red)
        File.WriteAllLines(List, {Row("a.bmp", 0, 0)})
        ' The program's working folder is one it cannot write in, while the list and frames stay
        ' in the temporary folder.
        RunIn = "/proc"
        Run(List, "1", "7", "0", "1")
        Using a As Bitmap = Result("a.bmp")
            Assert.Equal(New Size(32, 24), a.Size)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderMinusOnePlacesEachFrameAtItsPositionOnTheCanvas()
        MakeBitmap("a.bmp", 64, 48, Color.Red)
        File.WriteAllLines(List, {"**" & vbTab & "320" & vbTab & "240" & vbTab & "-1", Row("a.bmp", 100, 50)})
        Run(List, "1", "7", "0", "1")
        Using a As Bitmap = Result("a.bmp")
            Assert.Equal(New Size(320, 240), a.Size)
            ' Pixel 116,62 lies 16 right of and 12 below the frame's position 100,50, so it falls
            ' on the frame; pixel 50,25 lies above and left of it, on empty canvas.
            Assert.Equal(Color.Red.ToArgb(), a.GetPixel(116, 62).ToArgb())
            ' With no 6th argument the empty canvas is grey 50 (at alpha 0).
            Assert.Equal(Color.FromArgb(50, 50, 50).ToArgb(), Color.FromArgb(255, a.GetPixel(50, 25)).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub MagentaRunFillsTheCanvasWithMagentaAndItsPngKeepsTheLineWork()
        File.WriteAllLines(List, {"**" & vbTab & "320" & vbTab & "240" & vbTab & "-1", Row("a.bmp", 100, 50)})
        ' The stripes put black in the middle third of the frame, between light-grey outer thirds.
        MakeBitmap("a.bmp", 64, 48, LightGrey, Color.Black, LightGrey)
        Run(List, "1", "7", "0", "1", "m")
        Using a As Bitmap = Result("a.bmp")
            ' Alpha is forced to 255 so that only the red, green and blue of the empty canvas are
            ' compared with magenta.
            Assert.Equal(Color.Magenta.ToArgb(), Color.FromArgb(255, a.GetPixel(50, 25)).ToArgb())
        End Using

        ' p writes a.png beside it: transparent where the canvas is empty, the black line kept.
        MakeBitmap("a.bmp", 64, 48, LightGrey, Color.Black, LightGrey)
        ' The first run replaced a.bmp with its result, so the striped bitmap is made again before
        ' the run that also writes a PNG.
        Run(List, "1", "7", "0", "1", "m", "p")
        Using a As Bitmap = Result("a.png")
            Assert.Equal(0, a.GetPixel(50, 25).A)
            Dim line As Color = a.GetPixel(116, 62)
            Assert.Equal({0, 0, 0}, {line.R, line.G, line.B})
            Assert.True(line.A > 128)
        End Using
    End Sub

    <Fact>
    Public Sub OneArgumentRunTurnsListedBitmapsInto1bpp()
        ' At 48 wide with three colours each stripe is 16 pixels, so the sampled columns 8, 24 and
        ' 40 are the centres of white, red and dim grey.
        MakeBitmap("m.bmp", 48, 8, Color.White, Color.Red, Color.DimGray)
        File.WriteAllLines(List, {Row("m.bmp", 0, 0)})
        Run(List)
        Using m As Bitmap = Result("m.bmp")
            Assert.Equal(PixelFormat.Format1bppIndexed, m.PixelFormat)
            ' Only pixels brighter than half turn white; pure red is exactly half.
            Assert.Equal({Color.White.ToArgb(), Color.Black.ToArgb(), Color.Black.ToArgb()}, {m.GetPixel(8, 4).ToArgb(), m.GetPixel(24, 4).ToArgb(), m.GetPixel(40, 4).ToArgb()})
        End Using
    End Sub

    <Fact>
    Public Sub SingleBitmapRunHalvesThatBitmap()
        ' MakeBitmap returns the full path, which is passed in place of a list.
        Run(MakeBitmap("one.bmp", 64, 48, Color.Red), "1", "7", "0", "1")
        Using one As Bitmap = Result("one.bmp")
            Assert.Equal(New Size(32, 24), one.Size)
        End Using
    End Sub

    <Fact>
    Public Sub BlurFromAStartRowAndColumnFiltersTheSamePixelsAsAWholeBlur()
        ' Width 101 gives 24-bit rows of 303 bytes padded to 304; every column differs.
        Dim columns As Color() = Enumerable.Range(0, 101).Select(Function(x) Color.FromArgb(x * x Mod 256, x, 0)).ToArray()
        ' Two identical images: one is blurred whole, the other from a start column and row.
        Dim whole As New Bitmap(MakeBitmap("whole.bmp", 101, 6, columns))
        Dim part As New Bitmap(MakeBitmap("part.bmp", 101, 6, columns))
        Dim m As optimise.Bitmaps.Matrix
        m.SetLow()
        optimise.Bitmaps.BlurBitmapSrc(whole, m)
        ' Only the region from column 31 and row 2, one pixel inside the start values, up to
        ' column 99 and row 4, one pixel inside the 101 x 6 image's edges, is compared.
        optimise.Bitmaps.BlurBitmapSrc(part, m, 30, 1)
        For y As Integer = 2 To 4
            For x As Integer = 31 To 99
                Assert.Equal(whole.GetPixel(x, y), part.GetPixel(x, y))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Make8BitPNGGivesAn8BitBitmapOfTheSameColours()
        Dim b As New Bitmap(MakeBitmap("two.bmp", 20, 10, Color.Red, Color.White))
        Using result As Bitmap = optimise.Bitmaps.Make8BitPNG(b)
            Assert.Equal(PixelFormat.Format8bppIndexed, result.PixelFormat)
            ' Pixel 5 lies in the red left half and pixel 15 in the white right half of the
            ' 20-wide image.
            Assert.Equal({Color.Red.ToArgb(), Color.White.ToArgb()}, {result.GetPixel(5, 5).ToArgb(), result.GetPixel(15, 5).ToArgb()})
        End Using
    End Sub

End Class
