' Runs as a command-line batch tool: the load handler reads the arguments and then either converts
' every frame listed in a tab-delimited .sbs script or converts one bitmap given directly, and
' closes the form when done. ReadSourceFile fills bsi and the target canvas fields, which
' ConvertBitmaps and ConvertBitmapsToMonochrome then walk in index order, so it must run first.
' The settings parsed at load time are shared fields read by every converter. Each converter
' writes its results back next to the source images. Between frames the loops pump messages, so
' the progress display updates and the Cancel button can set the flag the loops check.
Imports System.Drawing.Imaging

Public Class Form1

    ''' <summary>
    ''' Any row whose first two characters match this is skipped whole by ReadSourceFile.
    ''' </summary>
    Private Const FILE_COMMENT As String = "//"
    ''' <summary>
    ''' Marks the header row; its fields after the marker give the target canvas width and height,
    ''' plus an optional -1 crop flag.
    ''' </summary>
    Private Const FILE_DATA As String = "**"

    ''' <summary>
    ''' Holds one entry per frame row of the script. Because ReadSourceFile starts with ReDim
    ''' bsi(0), a script with no frame rows still leaves one empty entry.
    ''' </summary>
    Private bsi() As BitmapStreamInfo
    ''' <summary>
    ''' Set by btnCancel_Click and checked at the top of each loop pass; the click can only run
    ''' because the loops call Application.DoEvents.
    ''' </summary>
    Private Cancel As Boolean

    Private IsMagenta As Boolean
    Private BlurPasses As Integer
    Private RescaleFormat As Integer
    Private AlphaCorrect As Integer
    Private MatrixType As Integer
    Private TargetWidth As Integer
    Private TargetHeight As Integer
    Private CroppedToFull As Boolean
    ''' <summary>
    ''' ConvertBitmaps overwrites RescaleFormat for some frames, so the command-line value is kept
    ''' here to restore it for the next frame.
    ''' </summary>
    Private OriginalRescaleFormat As Integer
    Private Is32BitPNG As Boolean
    Private NoSubSampling As Boolean

    Private Structure BitmapStreamInfo
        Public FileName As String
        Public InTime As String
        Public OutTime As String
        Public xPos As Integer
        Public yPos As Integer
        Public OutlineData As String
        Public xStart As Integer
        Public yStart As Integer
        Public xWidth As Integer
        Public yHeight As Integer
        Public Width As Integer
        Public Height As Integer
    End Structure

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Args() As String

        ' Mono raises Load again when setting ShowInTaskbar below recreates the handle.
        If Me.ShowInTaskbar Then Exit Sub
        Args = Environment.GetCommandLineArgs()

        If Args.Length < 2 Then 'No info on source bitmap file path and name
            Me.Close()
            Exit Sub
        End If

        If Args.Length = 2 Then 'No attributes sent. (This can happen with drag and drop of multiple bitmaps from explorer)
            Me.ShowInTaskbar = True
            Me.Show()
            Application.DoEvents()
            ReadSourceFile(Args(1)) 'Should always be the .sbs file
            ConvertBitmapsToMonochrome()
            Me.Close()
            Exit Sub
        End If

        ' Args(0) is the program path and Args(1) the file; Args(2) to Args(5) are converted
        ' implicitly from strings, so a non-numeric value throws here, before the Try below. The
        ' extra arguments switch on flags by count alone, whatever their text: a seventh turns on
        ' magenta, an eighth 32-bit PNG and a ninth no subsampling.
        BlurPasses = Args(2)
        RescaleFormat = Args(3)
        AlphaCorrect = Args(4)
        MatrixType = Args(5)
        OriginalRescaleFormat = RescaleFormat
        If Args.Length > 6 Then
            IsMagenta = True
        End If

        If Args.Length > 7 Then
            Is32BitPNG = True
        End If

        If Args.Length > 8 Then
            NoSubSampling = True
        End If

        Try
            ' A .sbs script drives batch conversion with a visible window; any other path is
            ' treated as one bitmap and converted without a progress display.
            If System.IO.Path.GetExtension(Args(1)) = ".sbs" Then
                Me.ShowInTaskbar = True
                Me.Show()
                Application.DoEvents()
                ' ReadSourceFile has already shown its own message on failure, so Exit Try skips
                ' conversion and falls through to Close.
                If Not ReadSourceFile(Args(1)) Then Exit Try
                ConvertBitmaps()
                ProgressBar1.Value = ProgressBar1.Maximum
                Application.DoEvents()
            Else
                ConvertLocalBitmap(Args(1))
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString(), ""))
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns False at the first row that fails to parse, after showing a message; frames read
    ''' before that row stay in bsi.
    ''' </summary>
    Private Function ReadSourceFile(ByVal FileName As String) As Boolean

        Dim FrameCount As System.Int32
        Dim InTime As Integer, OutTime As Integer
        Dim parser As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim CurrentRow As String()
        Dim RowMarker As String
        Dim ex As Exception

        ReDim bsi(0)

        parser = New _
            Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)

        Using parser
            With parser
                .TextFieldType = FileIO.FieldType.Delimited
                .SetDelimiters(vbTab)
                While Not .EndOfData
                    Try
                        ' PeekChars inspects the start of the row without consuming it, so the row
                        ' can still be skipped whole or read as fields.
                        RowMarker = .PeekChars(2)
                        If String.Compare(RowMarker, FILE_COMMENT) = 0 Then .ReadLine() : Continue While
                        If String.Compare(RowMarker, FILE_DATA) = 0 Then
                            CurrentRow = .ReadFields()
                            ' Field indexes start at 1 because index 0 holds the ** marker itself.
                            TargetWidth = CInt(CurrentRow(1))
                            TargetHeight = CInt(CurrentRow(2))
                            If CurrentRow.Length > 2 Then
                                Try
                                    If CInt(CurrentRow(3)) = -1 Then CroppedToFull = True

                                Catch ex
                                    ' A missing or non-numeric crop field only clears
                                    ' CroppedToFull instead of failing the whole read.
                                    CroppedToFull = False
                                End Try

                            End If
                            Continue While
                        End If
                        CurrentRow = .ReadFields()
                        ' Grows the array by one per frame row. FrameCount counts only frame rows, so
                        ' comment and header rows leave no gaps.
                        ReDim Preserve bsi(FrameCount)
                        ' Only the file-name part of the first column is kept, with backslashes
                        ' turned into slashes first so it splits on platforms that use /. Frames
                        ' are always looked up in the script's own folder: frames\f001.bmp listed
                        ' in /data/x.sbs becomes /data/f001.bmp.
                        bsi(FrameCount).FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FileName), System.IO.Path.GetFileName(CurrentRow(0).Replace("\", "/")))
                        InTime = CInt(CurrentRow(1))
                        OutTime = CInt(CurrentRow(2))
                        ' Each digit placeholder takes one digit, so 1234567 formats as
                        ' 01:23:45:67.
                        bsi(FrameCount).InTime = Format(InTime, "00:00:00:00")
                        bsi(FrameCount).OutTime = Format(OutTime, "00:00:00:00")
                        bsi(FrameCount).xPos = CInt(CurrentRow(3))
                        bsi(FrameCount).yPos = CInt(CurrentRow(4))
                        bsi(FrameCount).OutlineData = CurrentRow(5)
                        ' The four crop columns are read only when the row has more than six
                        ' fields; otherwise they are zeroed explicitly.
                        If CurrentRow.Length > 6 Then
                            bsi(FrameCount).xStart = CInt(CurrentRow(6))
                            bsi(FrameCount).yStart = CInt(CurrentRow(7))
                            bsi(FrameCount).xWidth = CInt(CurrentRow(8))
                            bsi(FrameCount).yHeight = CInt(CurrentRow(9))
                        Else
                            bsi(FrameCount).xStart = 0
                            bsi(FrameCount).yStart = 0
                            bsi(FrameCount).xWidth = 0
                            bsi(FrameCount).yHeight = 0
                        End If
                        FrameCount += 1
                    Catch ex
                        MsgBox("Failed to read source file: " & ex.Message)
                        Return False
                    End Try
                End While
            End With
        End Using

        Return True

    End Function

    Private Sub ConvertBitmaps()

        Dim BlurMatrix As Bitmaps.Matrix
        Dim BitmapIndex As Integer, BitmapCount As Integer
        Dim Pass As Integer
        Dim FileName As String
        Dim NewBitmap As Bitmap, Bitmap2 As Bitmap
        Dim SaveFormat As ImageFormat

        ' GetUpperBound returns the last index, so the progress maximum and the displayed count
        ' add one.
        BitmapCount = bsi.GetUpperBound(0)
        ProgressBar1.Maximum = BitmapCount + 1
        For BitmapIndex = 0 To BitmapCount
            If Cancel Then Exit Sub
            Application.DoEvents()

            FileName = bsi(BitmapIndex).FileName

            lbConvertingFile.Text = "Optimising file " & (BitmapIndex + 1) & " of " & BitmapCount + 1
            lbCurrentFile.Text = "Current file: " & FileName

            ProgressBar1.Value = BitmapIndex

            'The following functionality extracted from Bitmaps:BlurBitmap
            NewBitmap = New Bitmap(FileName)
            Select Case MatrixType
                Case 0
                    BlurMatrix.SetLow()
                Case 1
                    BlurMatrix.SetMedium()
                Case 2
                    BlurMatrix.SetHigh()
                Case 3
                    BlurMatrix.SetHighest()
            End Select

            ' Frames blur only when their outline column is exactly "0"; each pass feeds the
            ' previous result back in.
            If bsi(BitmapIndex).OutlineData = "0" Then
                For Pass = 1 To BlurPasses
                    NewBitmap = Bitmaps.BlurBitmapSrc(NewBitmap, BlurMatrix, 0, 0, 0, 0)
                Next
            End If

            'copy to new bitmap
            Bitmap2 = Bitmaps.Make32BitARGB(NewBitmap)
            NewBitmap.Dispose()

            ' Alpha correction applies to every dark-background frame, but to magenta frames only
            ' when 32-bit PNG output is on.
            If Not IsMagenta Then
                Bitmap2 = Bitmaps.SetAlphaLevels(Bitmap2, AlphaCorrect)
            Else
                'We're only using these values for magenta backgrounds
                If Is32BitPNG Then
                    Bitmap2 = Bitmaps.SetAlphaLevels(Bitmap2, AlphaCorrect)
                End If
            End If

            ' Outline frames on magenta use high-quality bilinear for this frame only. The Else
            ' branch restores the command-line mode so the override does not carry over to later
            ' frames.
            If IsMagenta AndAlso bsi(BitmapIndex).OutlineData = "1" Then
                RescaleFormat = Drawing2D.InterpolationMode.HighQualityBilinear
            Else
                RescaleFormat = OriginalRescaleFormat
            End If

            'Do the resample
            If Not NoSubSampling Then Bitmap2 = Bitmaps.ResizeBitmap(Bitmap2, Bitmap2.Width / 2, Bitmap2.Height / 2, RescaleFormat)

            'The actual Scaling from Source to Target canvas is do on blitting the Rescaled bitmap to a bigger bitmap
            'This is being set up s that the canvas properties of the Source bitmap actually match the bitmap when converted. NOT the original Symbian Svg Canvas or RTF Band Canvas
            Bitmap2.Save(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "AfterRescale.png"), System.Drawing.Imaging.ImageFormat.Png)

            ' With the header's crop flag set, the halved frame is placed on a TargetWidth by
            ' TargetHeight canvas at the row's xPos and yPos.
            If CroppedToFull Then Bitmap2 = Bitmaps.BlitToFullBitmap(Bitmap2, TargetWidth, TargetHeight, bsi(BitmapIndex).xPos, bsi(BitmapIndex).yPos)

            If IsMagenta Then
                If Not Is32BitPNG Then
                    Bitmap2 = Bitmaps.SetMagentaBG(Bitmap2)
                Else
                    Bitmap2 = Bitmaps.SetMagentaBG(Bitmap2)
                End If
            Else
                Bitmap2 = Bitmaps.SetDarkBG(Bitmap2)
            End If

            Bitmap2.Save(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "AfterSetBg.png"), System.Drawing.Imaging.ImageFormat.Png)
            'Make pixel 1,1 of Bitmap2 transparent
            If Is32BitPNG Then
                ' The colour at (1,1), taken after the background fill, becomes the key: every
                ' pixel of exactly that colour turns transparent. This needs an image at least 2
                ' by 2.
                Bitmap2.MakeTransparent(Bitmap2.GetPixel(1, 1))
            End If

            ' Only the magenta plus 32-bit PNG combination writes a .png beside the source; every
            ' other case overwrites the source file as BMP.
            If IsMagenta And Is32BitPNG Then
                FileName = System.IO.Path.ChangeExtension(bsi(BitmapIndex).FileName, "png")
                SaveFormat = ImageFormat.Png
            Else
                SaveFormat = ImageFormat.Bmp
            End If

            Bitmap2.Save(FileName, SaveFormat)
            Bitmap2.Dispose()
            FileName = ""

        Next BitmapIndex
        ProgressBar1.Value = ProgressBar1.Maximum
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Converts a single file: it always runs BlurPasses blur passes and always halves the size,
    ''' ignores the alpha, background, crop and magenta settings, and writes BMP back over the
    ''' source.
    ''' </summary>
    Private Sub ConvertLocalBitmap(ByVal FileName As String)

        Dim BlurMatrix As Bitmaps.Matrix
        Dim Pass As Integer
        Dim LocalBitmap As Bitmap, LocalBitmap2 As Bitmap


        LocalBitmap = New Bitmap(FileName)

        Select Case MatrixType
            Case 0
                BlurMatrix.SetLow()
            Case 1
                BlurMatrix.SetMedium()
            Case 2
                BlurMatrix.SetHigh()
            Case 3
                BlurMatrix.SetHighest()
        End Select

        For Pass = 1 To BlurPasses
            LocalBitmap = Bitmaps.BlurBitmapSrc(LocalBitmap, BlurMatrix, 0, 0, 0, 0)
        Next

        'copy to new bitmap
        LocalBitmap2 = Bitmaps.Make32BitARGB(LocalBitmap)
        LocalBitmap.Dispose()

        'Do the resample
        LocalBitmap2 = Bitmaps.ResizeBitmap(LocalBitmap2, LocalBitmap2.Width / 2, LocalBitmap2.Height / 2, RescaleFormat)

        LocalBitmap2.Save(FileName, Imaging.ImageFormat.Bmp)
        LocalBitmap2.Dispose()

    End Sub

    ''' <summary>
    ''' Runs when the program receives only the script path, so no blur or resize settings were
    ''' parsed; each listed frame is made monochrome and overwritten in place as BMP.
    ''' </summary>
    Private Sub ConvertBitmapsToMonochrome()

        Dim BitmapIndex As Integer, BitmapCount As Integer
        Dim FileName As String
        Dim LocalBitmap As Bitmap, LocalBitmap2 As Bitmap

        BitmapCount = bsi.GetUpperBound(0)
        ProgressBar1.Maximum = BitmapCount + 1
        For BitmapIndex = 0 To BitmapCount
            If Cancel Then Exit Sub
            FileName = bsi(BitmapIndex).FileName
            lbConvertingFile.Text = "Converting file " & (BitmapIndex + 1) & " of " & BitmapCount + 1
            lbCurrentFile.Text = "Current file: " & FileName
            ProgressBar1.Value = BitmapIndex
            Application.DoEvents()
            LocalBitmap = New Bitmap(FileName)
            LocalBitmap2 = Bitmaps.MakeMonoBitmap(Bitmaps.Make32BitARGB(LocalBitmap))
            LocalBitmap.Dispose()
            LocalBitmap2.Save(FileName, Imaging.ImageFormat.Bmp)
            LocalBitmap2.Dispose()

        Next BitmapIndex
        ProgressBar1.Value = ProgressBar1.Maximum
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs during a DoEvents call inside a conversion loop; the loop then stops before the next
    ''' frame, so frames already written keep their changes.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Cancel = True

    End Sub

End Class
