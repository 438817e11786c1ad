''' <summary>
''' Drives the subtitle card on a shown form. Text and font settings must reach its txtSubtitle
''' label, the info fields apply time masks, and each colour setter must act only on its own part.
''' Visibility, clearing and the two panel layouts must show, hide or move the right parts, and
''' clicks and focus must raise the card's events in order.
''' </summary>
Public Class SubtitleTests

    Private Shared Function Card() As InteropSubtitle.InteropSubtitle
        Return TestUi.Show(New InteropSubtitle.InteropSubtitle())
    End Function

    ''' <summary>
    ''' Reads a designer field of the card by name, through TestUi.Field.
    ''' </summary>
    Private Shared Function Part(Of T)(ByVal card As InteropSubtitle.InteropSubtitle, ByVal name As String) As T
        Return TestUi.Field(Of T)(card, name)
    End Function

    <Fact>
    Public Sub TextFontAndWidthReachTheSubtitleLabel()
        Dim c = Card()
        c.SubtitleText = "Hello" & vbCrLf & "world"
        c.FontSize = 20
        c.FontItalic = True
        c.FontSize = 0 ' refused: the font stays
        Dim label = Part(Of Label)(c, "txtSubtitle")
        Assert.Equal("Hello" & vbCrLf & "world", label.Text)
        Assert.Equal(20, label.Font.Size)
        ' FontItalic is set after FontSize, so the italic font must also keep size 20.
        Assert.True(c.FontItalic)
        c.TextWidth = 400
        Assert.InRange(c.TextWidth, 398, 402) ' equal padding, rounded, on both sides
        Assert.Equal(label.Width, c.TextWidth)
    End Sub

    <Fact>
    Public Sub InfoFieldsAreMasked()
        Dim c = Card()
        c.GapToLast = "1234"
        ' The masks insert separators, so four digits read back as mm:ss and eight digits as
        ' hh:mm:ss:ff.
        c.TimeIn = "10002003"
        c.Cps = "17"
        Assert.Equal("12:34", c.GapToLast)
        Assert.Equal("10:00:20:03", c.TimeIn)
        Assert.Equal("17", Part(Of Label)(c, "labelCPS").Text)
        c.GapToLastVisible(False)
        ' Hiding the gap field replaces its mask with a single space.
        Assert.Equal(" ", Part(Of MaskedTextBox)(c, "mskGapToLast").Mask)
        c.GapToLastVisible(True)
        ' Showing the field again restores the time mask, so new digits are formatted once more.
        c.GapToLast = "0102"
        Assert.Equal("01:02", c.GapToLast)
    End Sub

    <Fact>
    Public Sub EachBackColourActsOnItsOwnLabel()
        Dim c = Card()
        ' OLE colours are &HBBGGRR, so &HFF sets only red and &HFF0000 sets only blue.
        c.CharsLineTwoBackColor = &HFF ' red
        c.CPSBackColor = &HFF0000 ' blue
        Assert.Equal(Color.FromArgb(255, 0, 0), Part(Of Label)(c, "labelCharsLineTwo").BackColor)
        Assert.Equal(Color.FromArgb(0, 0, 255), Part(Of Label)(c, "labelCPS").BackColor)
        ' The first argument becomes GapForeColor and the second GapBackColor, so the masked box
        ' turns green.
        c.SetGapToLastEnhancedWarning(&HFFFFFF, &HFF00)
        Assert.Equal(Color.FromArgb(0, 255, 0), Part(Of MaskedTextBox)(c, "mskGapToLast").BackColor)
        Assert.Equal(&HFF00, c.GapBackColor)
        Assert.Equal(&HFFFFFF, c.GapForeColor)
    End Sub

    <Fact>
    Public Sub VisibilityClearAndLayouts()
        Dim c = Card()
        c.SubtitleText = "text"
        c.TimeIn = "10002003"
        c.SubNr = "5"
        c.MakeInvisible()
        Assert.False(Part(Of Label)(c, "labelCPS").Visible)
        ' MakeInvisible also empties the subtitle text.
        Assert.Equal("", c.SubtitleText)
        c.MakeVisible()
        Assert.True(Part(Of Label)(c, "labelCPS").Visible)
        c.Clear()
        Assert.Equal("", c.SubNr)
        c.HideLinesLabel(True)
        Assert.False(Part(Of Label)(c, "labelLines").Visible)
        c.SetPanelSubtitleBoxed()
        ' The boxed layout puts the CPS label 6 pixels to the right of the normal layout, at 181
        ' against 175.
        Assert.Equal(181, Part(Of Label)(c, "labelCPS").Left)
        c.SetPanelSubtitleNormal()
        Assert.Equal(175, Part(Of Label)(c, "labelCPS").Left)
    End Sub

    <Fact>
    Public Sub ClicksAndFocusRaiseTheCardsEvents()
        Dim c = Card()
        Dim events As New List(Of String)
        AddHandler c.SubtitleClicked, Sub() events.Add("SubtitleClicked")
        AddHandler c.GapToLastGotFocus, Sub() events.Add("GapToLastGotFocus")
        AddHandler c.DurationGotFocus, Sub() events.Add("DurationGotFocus")
        Dim label = Part(Of Label)(c, "txtSubtitle")
        TestUi.Raise(label, "OnClick", EventArgs.Empty)
        ' The card's form is activated before focus is moved, so both masked boxes can raise
        ' GotFocus in order.
        c.FindForm().Activate()
        Part(Of MaskedTextBox)(c, "mskGapToLast").Focus()
        Part(Of MaskedTextBox)(c, "mskDuration").Focus()
        Application.DoEvents()
        Assert.Equal({"SubtitleClicked", "GapToLastGotFocus", "DurationGotFocus"}, events)
    End Sub

End Class
