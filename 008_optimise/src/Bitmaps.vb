' Resizes, crops, repositions and filters GDI+ bitmaps, mostly by copying a locked bitmap's bytes
' into a managed array, editing them and copying them back. The 3x3 Matrix supplies the weights
' for the two convolution filters, and BlurBitmap drives the 32bpp one with a fixed preset. The
' alpha and background helpers recolour 32bpp pixels, either in place or through CopyToNewBitmap.
' Many functions dispose their input and return a new bitmap while others return the same object
' modified, so callers must check which kind they hold before reusing b.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Module Bitmaps
    ''' <summary>
    ''' Shared by BlurBitmapSrc and BlurBitmapSrc32, so that only one filtering loop at a time runs
    ''' across all threads; the LockBits and UnlockBits calls sit outside it.
    ''' </summary>
    Private SyncLockBitmaps As New Object

    ''' <summary>
    ''' Unlike the functions below, this leaves b undisposed, so the caller still owns it;
    ''' RescaleFormat is assigned straight to InterpolationMode and must hold one of its values.
    ''' </summary>
    Public Function ResizeBitmap(ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer, ByVal RescaleFormat As Integer) As Bitmap
        Dim result As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(result)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.InterpolationMode = RescaleFormat
        g.DrawImage(b, 0, 0, w, h)
        g.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Draws b at its own size with its top-left at xPos, yPos on a transparent w by h canvas;
    ''' anything past the canvas edge is clipped, and b is disposed.
    ''' </summary>
    Public Function BlitToFullBitmap(ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer, ByVal xPos As Integer, ByVal yPos As Integer) As Bitmap
        Dim result As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(result)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.DrawImage(b, xPos, yPos, b.Width, b.Height)
        g.Dispose()
        b.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Redraws b onto a new 32bpp ARGB bitmap of the same size, so the byte loops below can assume
    ''' 4 bytes per pixel, then disposes b.
    ''' </summary>
    Public Function Make32BitARGB(ByVal b As Bitmap) As Bitmap
        Dim result As New Bitmap(b.Width, b.Height, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(result)
        g.DrawImage(b, 0, 0, b.Width, b.Height)
        g.Dispose()
        b.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' A new 32bpp ARGB bitmap of the rectangle x, y, w, h of b, cut to the part that lies inside
    ''' b. Disposes b.
    ''' </summary>
    Public Function CropBitmap(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim rect As Rectangle = Rectangle.Intersect(New Rectangle(x, y, w, h), New Rectangle(0, 0, b.Width, b.Height))
        Dim result As Bitmap = b.Clone(rect, PixelFormat.Format32bppArgb)
        b.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' A 3x3 kernel: each output channel is the weighted sum of the window divided by Factor, plus
    ''' Offset. When Factor equals the sum of the weights, a flat area keeps its value.
    ''' </summary>
    Public Structure Matrix
        Public TopLeft As Integer
        Public TopMid As Integer
        Public TopRight As Integer
        Public MidLeft As Integer
        Public Pixel As Integer
        Public MidRight As Integer
        Public BottomLeft As Integer
        Public BottomMid As Integer
        Public BottomRight As Integer
        Public Factor As Integer
        Public Offset As Integer
        Public AlphaCeiling As Integer

        ''' <summary>
        ''' Sum of the nine weights; each preset except Sharpen stores it in Factor so the kernel
        ''' averages.
        ''' </summary>
        Public Function GetAll() As Integer
            Return TopLeft + TopMid + TopRight + MidLeft + Pixel + MidRight + BottomLeft + BottomMid + BottomRight
        End Function

        ''' <summary>
        ''' Weights 1-4-1, 4-16-4, 1-4-1 add up to 36, so the centre pixel carries 16/36 of the
        ''' result.
        ''' </summary>
        Public Sub SetAllEqual()
            Me.BottomLeft = 1
            Me.BottomMid = 4
            Me.BottomRight = 1
            Me.MidLeft = 4
            Me.Pixel = 16
            Me.MidRight = 4
            Me.TopLeft = 1
            Me.TopMid = 4
            Me.TopRight = 1
            Factor = GetAll()
        End Sub

        ''' <summary>
        ''' A plain box average, each of the nine pixels counting 1/9.
        ''' </summary>
        Public Sub SetLow()
            BottomLeft = 1
            BottomMid = 1
            BottomRight = 1
            MidLeft = 1
            Pixel = 1
            MidRight = 1
            TopLeft = 1
            TopMid = 1
            TopRight = 1
            Factor = GetAll()
        End Sub

        Public Sub SetMedium()
            BottomLeft = 1
            BottomMid = 2
            BottomRight = 1
            MidLeft = 2
            Pixel = 4
            MidRight = 2
            TopLeft = 1
            TopMid = 2
            TopRight = 1
            Factor = GetAll()
        End Sub

        Public Sub SetHigh()
            BottomLeft = 1
            BottomMid = 2
            BottomRight = 1
            MidLeft = 2
            Pixel = 16
            MidRight = 2
            TopLeft = 1
            TopMid = 2
            TopRight = 1
            Factor = GetAll()
        End Sub

        Public Sub SetHighest()
            BottomLeft = 1
            BottomMid = 2
            BottomRight = 1
            MidLeft = 2
            Pixel = 64
            MidRight = 2
            TopLeft = 1
            TopMid = 2
            TopRight = 1
            Factor = GetAll()
        End Sub

        ''' <summary>
        ''' Only the centre and its four edge neighbours count, each 1/5; the corners weigh nothing.
        ''' </summary>
        Public Sub SetLowFlat()
            BottomLeft = 0
            BottomMid = 1
            BottomRight = 0
            MidLeft = 1
            Pixel = 1
            MidRight = 1
            TopLeft = 0
            TopMid = 1
            TopRight = 0
            Factor = GetAll()
        End Sub

        ''' <summary>
        ''' Weights add to 11 - 8 = 3, the same as Factor, so flat areas are kept: nine pixels of
        ''' 100 give 300 / 3 = 100. A centre of 200 among neighbours of 100 gives (2200 - 800) / 3 =
        ''' 466, which the filters clamp to 255.
        ''' </summary>
        Public Sub Sharpen()
            BottomLeft = 0
            BottomMid = -2
            BottomRight = 0
            MidLeft = -2
            Pixel = 11
            MidRight = -2
            TopLeft = 0
            TopMid = -2
            TopRight = 0
            Factor = 3
        End Sub
    End Structure


    ''' <summary>
    ''' Filters b in place as 24bpp and returns it. Each window reads from an untouched clone, so
    ''' results already written never feed later windows. The outermost rows and columns are never
    ''' written, and a positive xEnd or yEnd replaces the last bound without being checked against
    ''' the image.
    ''' </summary>
    Public Function BlurBitmapSrc(ByVal b As Bitmap, ByVal m As Matrix, Optional ByVal xStart As Integer = 0, Optional ByVal yStart As Integer = 0, Optional ByVal xEnd As Integer = 0, Optional ByVal yEnd As Integer = 0) As Bitmap
        Dim buf As Bitmap = b.Clone
        Dim p1 As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        Dim p2 As BitmapData = buf.LockBits(New Rectangle(0, 0, buf.Width, buf.Height), ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        Dim ps1 As Integer = p1.Stride
        ' Offset of the window's third row from its first.
        Dim ps2 As Integer = ps1 * 2
        Dim sl1 As IntPtr = p1.Scan0
        Dim sl2 As IntPtr = p2.Scan0
        Dim byteCount As Integer = b.Height * p1.Stride
        Dim dst As Byte() = New Byte(byteCount - 1) {}
        Dim src As Byte() = New Byte(byteCount - 1) {}
        ' dst starts as b's own bytes, so pixels the loops skip keep their values when dst is
        ' copied back.
        Marshal.Copy(sl1, dst, 0, byteCount)
        Marshal.Copy(sl2, src, 0, byteCount)
        ' Bytes left to xStart of the next row once the inner loop has stepped over Width - 2 -
        ' xStart pixels; e.g. Width 100 with stride 300 and xStart 0 gives 300 - 294 = 6.
        Dim rowStep As Integer = ps1 - (b.Width - 2 - xStart) * 3
        Dim nWidth As Integer = b.Width - 2
        Dim nHeight As Integer = b.Height - 2
        ' Byte offset of the first window's top-left pixel; within a pixel, bytes run blue, green,
        ' red.
        Dim i As Integer = yStart * ps1 + xStart * 3
        Dim x As Integer
        Dim y As Integer
        Dim res As Integer
        If yEnd > 0 Then nHeight = yEnd
        ' A positive xEnd likewise replaces the last column bound, and the row step follows it.
        If xEnd > 0 Then nWidth = xEnd : rowStep = ps1 - (nWidth - xStart) * 3
        SyncLock SyncLockBitmaps
            For y = yStart To nHeight - 1
                For x = xStart To nWidth - 1
                    'R
                    res = CInt((src(i + 2) * m.TopLeft + src(i + 5) * m.TopMid + src(i + 8) * m.TopRight + src(i + 2 + ps1) * m.MidLeft + src(i + 5 + ps1) * m.Pixel + src(i + 8 + ps1) * m.MidRight + src(i + 2 + ps2) * m.BottomLeft + src(i + 5 + ps2) * m.BottomMid + src(i + 8 + ps2) * m.BottomRight) / m.Factor + m.Offset)
                    If res < 0 Then res = 0
                    If res > 255 Then res = 255
                    dst(i + 5 + ps1) = CByte(res)
                    'G
                    res = CInt((src(i + 1) * m.TopLeft + src(i + 4) * m.TopMid + src(i + 7) * m.TopRight + src(i + 1 + ps1) * m.MidLeft + src(i + 4 + ps1) * m.Pixel + src(i + 7 + ps1) * m.MidRight + src(i + 1 + ps2) * m.BottomLeft + src(i + 4 + ps2) * m.BottomMid + src(i + 7 + ps2) * m.BottomRight) / m.Factor + m.Offset)
                    If res < 0 Then res = 0
                    If res > 255 Then res = 255
                    dst(i + 4 + ps1) = CByte(res)
                    'B
                    res = CInt((src(i + 0) * m.TopLeft + src(i + 3) * m.TopMid + src(i + 6) * m.TopRight + src(i + 0 + ps1) * m.MidLeft + src(i + 3 + ps1) * m.Pixel + src(i + 6 + ps1) * m.MidRight + src(i + 0 + ps2) * m.BottomLeft + src(i + 3 + ps2) * m.BottomMid + src(i + 6 + ps2) * m.BottomRight) / m.Factor + m.Offset)
                    If res < 0 Then res = 0
                    If res > 255 Then res = 255
                    dst(i + 3 + ps1) = CByte(res)
                    i += 3
                Next
                i += rowStep
            Next
            ' Only this copy writes into b; UnlockBits then stores the 24bpp buffer back in b's
            ' own pixel format.
            Marshal.Copy(dst, 0, sl1, byteCount)
        End SyncLock
        b.UnlockBits(p1)
        buf.UnlockBits(p2)
        ' The clone's only use is as the read source, so it is freed here while b is returned.
        buf.Dispose()
        Return b

    End Function

    ''' <summary>
    ''' The 32bpp form of BlurBitmapSrc, for images with transparency: the same window and weights
    ''' over alpha as well, with each colour weighted by its pixel's alpha so that transparent
    ''' pixels lend it nothing. Filters b in place and returns it. The start and end are kept inside
    ''' the image; an end of zero means the last row or column.
    ''' </summary>
    Public Function BlurBitmapSrc32(ByVal b As Bitmap, ByVal m As Matrix, Optional ByVal xStart As Integer = 0, Optional ByVal yStart As Integer = 0, Optional ByVal xEnd As Integer = 0, Optional ByVal yEnd As Integer = 0) As Bitmap
        Dim data As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Dim ps As Integer = data.Stride
        Dim byteCount As Integer = b.Height * ps
        Dim src As Byte() = New Byte(byteCount - 1) {}
        Marshal.Copy(data.Scan0, src, 0, byteCount)
        ' Reads come from src and writes go to dst, so every window sees unfiltered pixels, and
        ' the edge pixels the loops skip keep their original values.
        Dim dst As Byte() = CType(src.Clone(), Byte())
        ' Row-major order, so for k from 0 to 8 the row is k \ 3 and the column is k Mod 3.
        Dim weights As Integer() = {m.TopLeft, m.TopMid, m.TopRight, m.MidLeft, m.Pixel, m.MidRight, m.BottomLeft, m.BottomMid, m.BottomRight}
        Dim nWidth As Integer = If(xEnd > 0, Math.Min(xEnd, b.Width - 2), b.Width - 2)
        Dim nHeight As Integer = If(yEnd > 0, Math.Min(yEnd, b.Height - 2), b.Height - 2)
        SyncLock SyncLockBitmaps
            For y = Math.Max(yStart, 0) To nHeight - 1
                For x = Math.Max(xStart, 0) To nWidth - 1
                    Dim a As Integer = 0, blue As Integer = 0, green As Integer = 0, red As Integer = 0
                    For k = 0 To 8
                        ' For example k = 5 is the middle row, right column: (y + 1) * ps + (x +
                        ' 2) * 4.
                        Dim j As Integer = (y + k \ 3) * ps + (x + k Mod 3) * 4
                        ' Each neighbour's weight is scaled by its alpha, so a transparent
                        ' neighbour adds nothing to a, blue, green or red.
                        Dim wa As Integer = weights(k) * src(j + 3)
                        a += wa
                        blue += wa * src(j)
                        green += wa * src(j + 1)
                        red += wa * src(j + 2)
                    Next
                    ' As in BlurBitmapSrc, the window at x, y writes the pixel one row down and one right.
                    Dim i As Integer = (y + 1) * ps + (x + 1) * 4
                    ' When every weighted alpha is zero the pixel keeps its colour and only its
                    ' alpha is set.
                    If a > 0 Then
                        ' Weighted mean of colour by weight times alpha. Centre weight 16, alpha
                        ' 255, blue 200, beside a weight 4 neighbour of alpha 0 and blue 0, gives
                        ' a = 4080 and blue = 4080 * 200, so 200 and no darkening.
                        dst(i) = CByte(Math.Min(255, Math.Max(0, CInt(blue / a + m.Offset))))
                        dst(i + 1) = CByte(Math.Min(255, Math.Max(0, CInt(green / a + m.Offset))))
                        dst(i + 2) = CByte(Math.Min(255, Math.Max(0, CInt(red / a + m.Offset))))
                    End If
                    ' Alpha is divided by Factor, not by a, so with Factor equal to the weight sum
                    ' it becomes the weighted mean alpha; Offset is added to alpha as well.
                    dst(i + 3) = CByte(Math.Min(255, Math.Max(0, CInt(a / m.Factor + m.Offset))))
                Next
            Next
            Marshal.Copy(dst, 0, data.Scan0, byteCount)
        End SyncLock
        b.UnlockBits(data)
        Return b
    End Function

    ''' <summary>
    ''' Softens b in place: one SetAllEqual pass of BlurBitmapSrc32 for each started unit of amount,
    ''' so 0.5 gives one pass and 2 gives two.
    ''' </summary>
    Public Sub BlurBitmap(ByVal b As Bitmap, ByVal amount As Single)
        ' A fresh Matrix is all zeros, with Offset 0; SetAllEqual fills the weights and Factor.
        Dim m As Matrix
        m.SetAllEqual()
        ' An amount of zero or below gives no pass, leaving b unchanged.
        For pass = 1 To CInt(Math.Ceiling(amount))
            BlurBitmapSrc32(b, m)
        Next
    End Sub

    Private Declare Function GetTickCount Lib "Kernel32" () As Integer

    ''' <summary>
    ''' Works in place on b's 32bpp bytes, blue, green, red, alpha per pixel. At 4 bytes per pixel
    ''' each row fills its stride, so stepping by 4 through the whole buffer reaches every pixel
    ''' once.
    ''' </summary>
    Public Function SetAlphaLevels(b As Bitmap, AlphaCorrect As Integer) As Bitmap
        Dim alpha As Integer
        Dim clrBG As Color = b.GetPixel(1, 1)
        clrBG = Color.FromArgb(243, 243, 243)
        Dim data As System.Drawing.Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)

        Dim bytes As Integer = data.Stride * b.Height
        Dim p As System.IntPtr = data.Scan0
        Dim rgbValues(bytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(p, rgbValues, 0, bytes)

        For i = 0 To bytes - 4 Step 4
            Dim clr As Color = Color.FromArgb(rgbValues(i + 3), rgbValues(i + 2), rgbValues(i + 1), rgbValues(i))
            ' An opaque (243, 243, 243) pixel becomes fully transparent with its colour bytes set
            ' to 80. Such a pixel never reaches the grey branch below.
            If clr = clrBG Then
                rgbValues(i + 3) = 0
                rgbValues(i) = 80
                rgbValues(i + 1) = 80
                rgbValues(i + 2) = 80
            Else
                ' A grey pixel turns black, its darkness becoming its alpha: grey 200 with
                ' AlphaCorrect 30 gives 55 + 30 = 85, and white gives just AlphaCorrect, both
                ' clamped to 0..255.
                If rgbValues(i) = rgbValues(i + 1) AndAlso rgbValues(i) = rgbValues(i + 2) Then
                    'Grayscale line work
                    alpha = (255 - rgbValues(i)) + AlphaCorrect
                    If alpha > 255 Then alpha = 255
                    If alpha < 0 Then alpha = 0
                    rgbValues(i + 3) = CByte(alpha) 'Alpha
                    rgbValues(i) = 0 'blue
                    rgbValues(i + 1) = 0 'green
                    rgbValues(i + 2) = 0 'red
                ElseIf rgbValues(i) = 33 And rgbValues(i + 1) = 28 And rgbValues(i + 2) = 24 Then
                    rgbValues(i) = 3 'blue
                    rgbValues(i + 1) = 3 'green
                    rgbValues(i + 2) = 3 'red
                    rgbValues(i + 3) = 112 'Alpha
                ElseIf rgbValues(i) = 23 And rgbValues(i + 1) = 18 And rgbValues(i + 2) = 14 Then
                    rgbValues(i) = 3 'blue
                    rgbValues(i + 1) = 3 'green
                    rgbValues(i + 2) = 3 'red
                    rgbValues(i + 3) = 255 'Alpha
                Else
                    ' Any other colour keeps its bytes and is made fully opaque.
                    rgbValues(i + 3) = 255 'Alpha
                End If
            End If
        Next

        Runtime.InteropServices.Marshal.Copy(rgbValues, 0, p, bytes)

        b.UnlockBits(data)
        Return b

    End Function

    ''' <summary>
    ''' Follows BlurBitmapSrc32: every partly transparent pixel, that is the softened outline, takes
    ''' colour clr and has its alpha capped at AlphaLevel. Transparent and opaque pixels are kept.
    ''' Modifies b in place.
    ''' </summary>
    Public Function SetAlphaLevels3(b As Bitmap, clr As Color, AlphaLevel As Integer) As Bitmap
        Dim data As System.Drawing.Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)
        Dim bytes As Integer = data.Stride * b.Height
        Dim rgbValues(bytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(data.Scan0, rgbValues, 0, bytes)

        For i = 0 To bytes - 4 Step 4
            ' Fully transparent and fully opaque pixels are left out by the strict comparisons. A
            ' negative AlphaLevel makes CByte throw once a pixel's alpha exceeds it.
            If rgbValues(i + 3) > 0 AndAlso rgbValues(i + 3) < 255 Then
                rgbValues(i) = clr.B 'blue
                rgbValues(i + 1) = clr.G 'green
                rgbValues(i + 2) = clr.R 'red
                If rgbValues(i + 3) > AlphaLevel Then rgbValues(i + 3) = CByte(AlphaLevel)
            End If
        Next

        Runtime.InteropServices.Marshal.Copy(rgbValues, 0, data.Scan0, bytes)
        b.UnlockBits(data)
        Return b

    End Function

    ''' <summary>
    ''' Rewrites only pixels matching one of two exact blue, green, red triples, whatever their
    ''' alpha, in place on b.
    ''' </summary>
    Public Function SetAlphaLevelsMagenta(b As Bitmap) As Bitmap
        Dim data As System.Drawing.Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)

        Dim bytes As Integer = data.Stride * b.Height
        Dim p As System.IntPtr = data.Scan0
        Dim rgbValues(bytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(p, rgbValues, 0, bytes)

        For i = 0 To bytes - 4 Step 4
            ' Window messages are handled on every pixel while b stays locked, so any handler that
            ' runs here must not touch b.
            Application.DoEvents()
            If rgbValues(i) = 1 And rgbValues(i + 1) = 3 And rgbValues(i + 2) = 5 Then
                rgbValues(i) = 255 'blue
                rgbValues(i + 1) = 0 'green
                rgbValues(i + 2) = 0 'red
                rgbValues(i + 3) = 112 'Alpha
            ElseIf rgbValues(i) = 1 And rgbValues(i + 1) = 3 And rgbValues(i + 2) = 15 Then
                rgbValues(i) = 2 'blue
                rgbValues(i + 1) = 2 'green
                rgbValues(i + 2) = 2 'red
                rgbValues(i + 3) = 255 'Alpha
            End If
        Next

        Runtime.InteropServices.Marshal.Copy(rgbValues, 0, p, bytes)

        b.UnlockBits(data)
        Return b

    End Function

    Public Function SetMagentaBG(b As Bitmap) As Bitmap
        Dim data As System.Drawing.Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)

        Dim bytes As Integer = data.Stride * b.Height
        Dim p As System.IntPtr = data.Scan0
        Dim rgbValues(bytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(p, rgbValues, 0, bytes)

        For i = 0 To bytes - 4 Step 4
            ' FromArgb takes the bytes out of order, but since the test is against all zeros it
            ' matches exactly the pixels whose four bytes are all 0.
            Dim clr As Color = Color.FromArgb(rgbValues(i), rgbValues(i + 1), rgbValues(i + 2), rgbValues(i + 3))
            If clr = Color.FromArgb(0, 0, 0, 0) Then
                rgbValues(i + 3) = 0
                ' Blue and red 255 with green 0 give magenta, kept at alpha 0.
                rgbValues(i) = 255
                rgbValues(i + 1) = 0
                rgbValues(i + 2) = 255
            End If
        Next

        ' The edited bytes were never copied back, so b is unlocked unchanged and the new bitmap
        ' receives them.
        b.UnlockBits(data)
        Return CopyToNewBitmap(b, rgbValues)

    End Function

    ''' <summary>
    ''' Like SetMagentaBG, but pixels whose four bytes are all zero get grey 50 at alpha 0.
    ''' </summary>
    Public Function SetDarkBG(b As Bitmap) As Bitmap
        Dim data As System.Drawing.Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)

        Dim bytes As Integer = data.Stride * b.Height
        Dim p As System.IntPtr = data.Scan0
        Dim rgbValues(bytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(p, rgbValues, 0, bytes)

        For i = 0 To bytes - 4 Step 4
            Dim clr As Color = Color.FromArgb(rgbValues(i), rgbValues(i + 1), rgbValues(i + 2), rgbValues(i + 3))
            If clr = Color.FromArgb(0, 0, 0, 0) Then
                rgbValues(i + 3) = 0
                rgbValues(i) = 50
                rgbValues(i + 1) = 50
                rgbValues(i + 2) = 50
            End If
        Next

        b.UnlockBits(data)
        Return CopyToNewBitmap(b, rgbValues)

    End Function

    ''' <summary>
    ''' A new 32bpp bitmap of b's size holding the bytes rgbValues; disposes b. Under Mono, GDI+
    ''' drops the colour of alpha 0 pixels in a bitmap that a Graphics has drawn on, so the
    ''' background colours are written into a bitmap that nothing has drawn on.
    ''' </summary>
    Private Function CopyToNewBitmap(b As Bitmap, rgbValues As Byte()) As Bitmap
        Dim result As New Bitmap(b.Width, b.Height, PixelFormat.Format32bppArgb)
        Dim data As BitmapData = result.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        ' The new bitmap has b's width and 32bpp format, so its stride equals b's and the whole
        ' array fits.
        Runtime.InteropServices.Marshal.Copy(rgbValues, 0, data.Scan0, rgbValues.Length)
        result.UnlockBits(data)
        b.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' No Graphics can draw on an indexed bitmap, so each pixel of b takes the index of the nearest
    ''' colour in the new bitmap's palette. Disposes b.
    ''' </summary>
    Public Function Make8BitPNG(ByVal b As Bitmap) As Bitmap
        ' Alpha is ignored when matching; because the comparison is strict, a tie keeps the lower
        ' palette index, and a pixel with no entries to compare keeps index 0 from the zeroed
        ' array.
        Dim result As New Bitmap(b.Width, b.Height, PixelFormat.Format8bppIndexed)
        Dim entries As Color() = result.Palette.Entries
        Dim data As BitmapData = result.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed)
        Dim indexes(data.Stride * b.Height - 1) As Byte
        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1
                Dim c As Color = b.GetPixel(x, y)
                Dim nearest As Integer = Integer.MaxValue
                For k = 0 To entries.Length - 1
                    Dim r As Integer = CInt(entries(k).R) - c.R, g As Integer = CInt(entries(k).G) - c.G, bl As Integer = CInt(entries(k).B) - c.B
                    ' Squared RGB distance, e.g. pixel (10, 20, 30) against entry (12, 18, 30)
                    ' gives 4 + 4 + 0 = 8.
                    Dim distance As Integer = r * r + g * g + bl * bl
                    If distance < nearest Then nearest = distance : indexes(y * data.Stride + x) = CByte(k)
                Next
            Next
        Next
        Marshal.Copy(indexes, 0, data.Scan0, indexes.Length)
        result.UnlockBits(data)
        b.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Reads 4 bytes per pixel at x * 4 in b's own format, so it expects a 32bpp b. Disposes b.
    ''' </summary>
    Public Function MakeMonoBitmap(ByVal b As Bitmap) As Bitmap

        Dim bmd As Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), Imaging.ImageLockMode.[ReadOnly], b.PixelFormat)
        ' A new 1bpp bitmap starts with every bit clear, so only the bright pixels below need
        ' writing.
        Dim bm As New Bitmap(b.Width, b.Height, Imaging.PixelFormat.Format1bppIndexed)
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer

        Dim bmdNew As Imaging.BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format1bppIndexed)

        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1

                i = y * bmd.Stride + x * 4

                Dim c As Color = Color.FromArgb(Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, i + 2), Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, i + 1), Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, i))
                ' GetBrightness is HSL lightness, (max + min) / 2: (200, 100, 50) gives 250 / 2 /
                ' 255 = 0.49, so its bit stays clear.
                If c.GetBrightness > 0.5 Then
                    SetIndexedPixel(x, y, bmdNew, True)
                End If

            Next
        Next

        bm.UnlockBits(bmdNew)
        b.UnlockBits(bmd)

        b.Dispose()

        Return bm

    End Function

    Private Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As Imaging.BitmapData, ByVal pixel As Boolean)

        ' Eight pixels share a byte: x >> 3 picks it, and the mask puts the leftmost pixel in the
        ' high bit, so x = 10 is byte 1 with mask &H20.
        Dim index As Integer = y * bmd.Stride + (x >> 3)
        Dim p As Byte = Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, index)
        Dim mask As Byte = CByte(&H80 >> (x And &H7))

        If pixel = True Then
            p = p Or mask
        Else
            p = p And (CByte(Math.Pow(mask, 255)))
        End If

        Runtime.InteropServices.Marshal.WriteByte(bmd.Scan0, index, p)

    End Sub


End Module
