Imports InteropCeiling

''' <summary>Utils' timecode maths follows the host's globals gbTCFrameRate and gbDropFrame; its word deletion.</summary>
Public Class CeilingTests

    <Fact>
    Public Sub TimecodeFollowsTheFrameRateAndDropFrameGlobals()
        ' The Finally block puts the globals back to 25 fps without drop frame, so other tests see
        ' the same settings whatever fails here.
        Try
            Globals.gbTCFrameRate = 25
            Globals.gbDropFrame = False
            ' At 25 fps, 1 s plus 10 frames is 25 + 10 = 35.
            Assert.Equal(35, Utils.CalculateFrames("00:00:01:10"))
            Assert.Equal("00:00:01:10", Utils.CalculateSMPTE(35, True))
            Globals.gbTCFrameRate = 30
            Globals.gbDropFrame = True
            ' At 30 fps with drop frame, frames 0 and 1 of minute one are skipped: 60 × 30 + 2 − 2
            ' = 1800.
            Assert.Equal(1800, Utils.CalculateFrames("00:01:00:02"))
            Assert.Equal("00:01:00:02", Utils.CalculateSMPTE(1800, True))
        Finally
            Globals.gbTCFrameRate = 25
            Globals.gbDropFrame = False
        End Try
    End Sub

    <Fact>
    Public Sub DeleteWordTakesSpacesRunningToTheEndOfTheText()
        Dim tb As New TextBox With {.Text = "cd ab  ", .SelectionStart = 3}
        ' From position 3 the word "ab" and the spaces that run to the end of the text are
        ' removed, leaving "cd ".
        Utils.DeleteWord(tb, 3)
        Assert.Equal("cd ", tb.Text)
        Dim rtb As New RichTextBox With {.Text = "cd ab  ", .SelectionStart = 3}
        Utils.DeleteWord(rtb, 3)
        Assert.Equal("cd ", rtb.Text)
    End Sub

End Class
