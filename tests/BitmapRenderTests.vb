Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports InteropBitmapRender

''' <summary>
''' Every test renders onto a 480 by 320 control shown through TestUi, saves a PNG and checks its
''' ARGB pixels.
''' </summary>
Public Class BitmapRenderTests

    Private Const TwoLines As String = "First line" & vbCrLf & "Second <italic> line"

    Private Function Renderer(Optional ByVal text As String = TwoLines) As InteropBitmapRender.InteropBitmapRender
        Dim r = TestUi.Show(New InteropBitmapRender.InteropBitmapRender())
        r.ImageWidth = 480
        r.ImageHeight = 320
        r.SubtitleText = text
        Return r
    End Function

    Private Function TempFile() As String
        ' The "N" GUID format gives 32 hex digits with no dashes, so each call names a fresh file
        ' and tests never read one another's output.
        Return Path.Combine(Path.GetTempPath(), "bitmaprender-" & Guid.NewGuid().ToString("N") & ".png")
    End Function

    ''' <summary>Saves the drawn bitmap as a PNG and reads it back as ARGB values.</summary>
    Private Function Saved(ByVal r As InteropBitmapRender.InteropBitmapRender, Optional ByRef size As Size = Nothing) As Integer()
        Dim file = TempFile()
        r.SaveBitmap(file)
        Return Pixels(file, size)
    End Function

    Private Function Pixels(ByVal file As String, Optional ByRef size As Size = Nothing) As Integer()
        Using b As New Bitmap(file)
            ' The caller receives the size through ByRef before the pixels are locked.
            size = b.Size
            ' Locking as Format32bppArgb converts any stored format, including an 8-bit palette,
            ' to one Integer per pixel in row-major order with no padding between rows.
            Dim data = b.LockBits(New Rectangle(Point.Empty, b.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim values(b.Width * b.Height - 1) As Integer
            Marshal.Copy(data.Scan0, values, 0, values.Length)
            ' The bits are unlocked before the Using block disposes the bitmap.
            b.UnlockBits(data)
            Return values
        End Using
    End Function

    Private Function Count(ByVal values As Integer(), ByVal test As Func(Of Color, Boolean)) As Integer
        ' Color.FromArgb splits each packed Integer into its A, R, G and B parts for the
        ' predicate.
        Return values.Count(Function(v) test(Color.FromArgb(v)))
    End Function

    <Fact>
    Public Sub DrawAndSaveWritesATransparentPngOfTheTextWithinTheReturnedBounds()
        Dim r = Renderer()
        Dim drawn = 0, saves = 0
        AddHandler r.BitmapDrawn, Sub() drawn += 1
        AddHandler r.BitmapSaved, Sub() saves += 1
        Dim x, y, w, h As Integer
        ' The four ByRef arguments receive the bounds DrawBitmap reports.
        r.DrawBitmap(x, y, w, h)
        Dim size As Size
        Dim full = Saved(r, size)
        Assert.Equal(New Size(480, 320), size)
        Assert.Equal(New Size(480, 320), New Size(w, h))
        Assert.Equal(0, Color.FromArgb(full(0)).A)
        ' Indices are row-major over 480 columns, so i \ 480 is the row and i Mod 480 is the
        ' column.
        Dim opaque = Enumerable.Range(0, full.Length).Where(Function(i) Color.FromArgb(full(i)).A = 255).ToList()
        Assert.NotEmpty(opaque)
        ' Glyphs sit above the 10% baseline (y 288) and inside the bounds DrawBitmap returned.
        Assert.InRange(opaque.Max() \ 480, 240, 288)
        ' The smallest index gives the topmost opaque row and the smallest Mod gives the leftmost
        ' column; both must lie at or past the reported origin.
        Assert.True(opaque.Min() \ 480 >= y AndAlso opaque.Min(Function(i) i Mod 480) >= x)
        Assert.Equal({1, 1}, {drawn, saves})

        r.CroppedBitmap = True
        Dim cx, cy As Integer
        r.DrawBitmap(cx, cy, w, h)
        Dim cropped = Saved(r, size)
        Assert.Equal(New Size(w, h), size)
        Assert.True(w < 480 AndAlso h < 320)
        Assert.Equal({x, y}, {cx, cy})
        ' The first, middle and last cropped pixels map back to full-image index (cy + i \ w) *
        ' 480 + cx + i Mod w; i = 0 maps to cy * 480 + cx.
        For Each i In {0, w * h \ 2 + w \ 2, w * h - 1}
            Assert.Equal(full((cy + i \ w) * 480 + cx + i Mod w), cropped(i))
        Next
        ' An equal opaque count shows that cropping dropped no glyph pixel.
        Assert.Equal(opaque.Count, Count(cropped, Function(c) c.A = 255))
    End Sub

    <Fact>
    Public Sub EightBitDepthSavesAPalettePngWithATransparentBackground()
        Dim r = Renderer()
        r.BitDepth = 8
        r.DrawBitmap()
        Dim drawnFile = TempFile()
        r.SaveBitmap(drawnFile)
        r.CreateBlankBitmap()
        Dim blank = TempFile()
        r.SaveBlankBitmapAs(blank)
        For Each f In {drawnFile, blank}
            Dim head = File.ReadAllBytes(f)
            ' After the 8-byte PNG signature, the IHDR length, its type and its width and height,
            ' bytes 24 and 25 hold bit depth and colour type; 3 means indexed colour.
            Assert.Equal({8, 3}, {CInt(head(24)), CInt(head(25))}) ' IHDR: 8 bits, palette
            ' A tRNS chunk must be present for the palette image to carry the transparent
            ' background.
            Assert.Contains("tRNS", Text.Encoding.ASCII.GetString(head))
        Next
        Dim drawn = Pixels(drawnFile)
        Assert.Equal(0, Color.FromArgb(drawn(0)).A)
        ' The bounds only require a plausible number of bright, fully opaque glyph pixels, not an
        ' exact count.
        Assert.InRange(Count(drawn, Function(c) c.A = 255 AndAlso c.R > 200 AndAlso c.G > 200), 200, 20000)
        Assert.Equal(0, Count(Pixels(blank), Function(c) c.A > 0))
    End Sub

    <Fact>
    Public Sub BlankBitmapAndTheBitmapSaversWriteTheFileOnlyAt32Or8Bits()
        Dim r = Renderer()
        Dim saves = 0
        AddHandler r.BitmapSaved, Sub() saves += 1
        r.CreateBlankBitmap()
        Dim blank = TempFile(), other = TempFile(), handed = TempFile()
        r.SaveBlankBitmapAs(blank)
        Dim size As Size
        Assert.Equal(0, Count(Pixels(blank, size), Function(c) c.A > 0))
        Assert.Equal(New Size(480, 320), size)
        r.BitDepth = 24
        r.SaveBlankBitmapAs(other)
        ' At 24 bits, SaveBlankBitmapAs must write nothing.
        Assert.False(File.Exists(other))
        ' The bitmap and the target path travel together in one Object array.
        r.SaveTheBitmap(New Object() {New Bitmap(5, 4), handed})
        Assert.Equal(New Size(5, 4), New Bitmap(handed).Size)
        ' Two saves are the 32-bit blank and the handed bitmap, so the refused 24-bit save raised
        ' no BitmapSaved.
        Assert.Equal(2, saves)
    End Sub

    <Fact>
    Public Sub FontBoldDrawsHeavierGlyphs()
        Dim r = Renderer("Bold text")
        r.DrawBitmap()
        ' Only fully opaque pixels with full red and blue are counted, for both weights alike.
        Dim regular = Count(Saved(r), Function(c) c.A = 255 AndAlso c.R = 255 AndAlso c.B = 255)
        r.FontBold = True
        r.DrawBitmap()
        Dim bold = Count(Saved(r), Function(c) c.A = 255 AndAlso c.R = 255 AndAlso c.B = 255)
        ' Bold must draw over 20% more such pixels, and the message reports both counts if it does
        ' not.
        Assert.True(bold > regular * 1.2, $"bold {bold}, regular {regular}")
    End Sub

    <Fact>
    Public Sub BorderBlurGivesASoftBorderColouredHaloAndImageSoftenBlursTheText()
        Dim r = Renderer()
        r.BorderColor = Color.Red.ToArgb()
        r.DrawBitmap()
        Dim sharp = Saved(r)
        r.BorderBlurDepth = 2
        r.DrawBitmap()
        Dim blurred = Saved(r)
        ' A halo pixel is partly transparent, with alpha from 1 to 99.
        Dim halo As Func(Of Color, Boolean) = Function(c) c.A > 0 AndAlso c.A < 100
        Assert.True(Count(blurred, halo) > 2 * Count(sharp, halo))
        ' The faint fringe takes the border colour (within the rounding of premultiplied storage).
        Assert.Equal(0, Count(blurred, Function(c) halo(c) AndAlso (c.R < 240 OrElse c.G > 10 OrElse c.B > 10)))
        r.BorderBlurDepth = 0
        r.ImageSoften = 1
        r.DrawBitmap()
        Dim soft = Saved(r)
        ' Softening spreads the text over more pixels and leaves fewer of them opaque.
        Assert.True(Count(soft, Function(c) c.A > 0) > Count(sharp, Function(c) c.A > 0) * 1.15)
        Assert.True(Count(soft, Function(c) c.A = 255) < Count(sharp, Function(c) c.A = 255))
        Assert.Equal(0, Color.FromArgb(soft(0)).A)
    End Sub

    <Fact>
    Public Sub BorderAndShadowAndRightToLeftRenderersDrawTheText()
        Dim r = Renderer()
        Dim drawn = 0
        AddHandler r.BitmapDrawn, Sub() drawn += 1
        Dim x, y As Integer
        ' x and y come back ByRef even though the assertions here do not use them.
        r.DrawBitmapBorderAndShadow(x, y)
        Dim plain = Count(Saved(r), Function(c) c.A > 0)
        r.ShadowX = 4
        r.ShadowY = 4
        r.DrawBitmapBorderAndShadow()
        ' A 4-pixel shadow offset must add over 10% more visible pixels.
        Assert.True(Count(Saved(r), Function(c) c.A > 0) > plain * 1.1)
        r.SubtitleText = "abc"
        r.DrawBitmapRightToLeft()
        Dim rtl = Saved(r)
        Dim text = Enumerable.Range(0, rtl.Length).Where(Function(i) Color.FromArgb(rtl(i)).A = 255).ToList()
        Assert.NotEmpty(text)
        Assert.InRange(text.Max() \ 480, 240, 288)
        ' Each of the three draw methods raises BitmapDrawn once.
        Assert.Equal(3, drawn)
    End Sub

    <Fact>
    Public Sub AnAlignmentStringAlignsOnlyItsOwnDraw()
        Dim r = Renderer("Centred")
        Dim centred, left, after As Integer
        ' The single ByRef argument receives the x position of the drawn text.
        r.DrawBitmap(centred)
        ' The all-ones AlignmentString should move the text left of the centred x.
        r.DrawBitmap(left, AlignmentString:="11111111111")
        r.DrawBitmap(after)
        Assert.True(left < centred)
        ' Getting the centred x back shows the alignment was not stored on the control.
        Assert.Equal(centred, after)
    End Sub

    <Fact>
    Public Sub PreviewShowsACopyOfTheDrawnBitmap()
        Dim r = Renderer()
        r.DrawBitmap()
        r.PreviewBitmap()
        ' The preview must keep its own copy, because the drawn bitmap is disposed before the
        ' preview image is read.
        r.DisposeBitmap()
        Dim shown = TestUi.Field(Of PictureBox)(r, "pbPreview").Image
        Assert.Equal(New Size(480, 320), shown.Size)
        ' Column 240, rows 240 to 287, lies in the band where the text was shown to fall.
        Assert.True(Enumerable.Range(240, 48).Any(Function(row) CType(shown, Bitmap).GetPixel(240, row).A = 255))
    End Sub

End Class
