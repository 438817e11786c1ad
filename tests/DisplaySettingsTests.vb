''' <summary>
''' Drives the display-settings bar on a shown form through TestUi. A real click on its Open item,
''' then index assignments on its two lists, must raise ButtonClicked and the two selection events
''' in that order. ItemEnabled must act on the named item, and the colour properties must convert
''' between OLE colour integers and .NET colours.
''' </summary>
Public Class DisplaySettingsTests

    <Fact>
    Public Sub ButtonsAndListsRaiseTheirEvents()
        Dim bar = TestUi.Show(New InteropDisplaySettings.InteropDisplaySettings())
        Dim events As New List(Of String)
        AddHandler bar.ButtonClicked, Sub(name) events.Add("Button " & name)
        AddHandler bar.VideoFormatSelectionChanged, Sub(i) events.Add("Format " & i)
        AddHandler bar.AspectSelectionChanged, Sub(i) events.Add("Aspect " & i)
        TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, "Open"))
        bar.VideoFormatListIndex = 3
        bar.AspectListIndex = 1
        Assert.Equal({"Button Open", "Format 3", "Aspect 1"}, events)
        ' Index 3 of the format list is expected to show the HD 1280 x 720 entry, so this
        ' assertion fixes the order of that list.
        Assert.Equal("HD (1280 x 720)", TestUi.Field(Of ToolStripComboBox)(bar, "VideoFormat").Text)
        Assert.Equal(1, bar.AspectListIndex)
    End Sub

    <Fact>
    Public Sub ItemEnabledActsOnTheNamedItem()
        Dim bar = TestUi.Show(New InteropDisplaySettings.InteropDisplaySettings())
        bar.ItemEnabled("VideoFormat") = False
        Assert.False(TestUi.Field(Of ToolStripItem)(bar, "VideoFormat").Enabled)
        Assert.True(bar.ItemEnabled("Save"))
    End Sub

    <Fact>
    Public Sub ForegroundColorDecodesTheOleSystemColourForm()
        Dim bar = TestUi.Show(New InteropDisplaySettings.InteropDisplaySettings())
        ' A set high bit marks an OLE system colour whose low bits select the system colour, and
        ' ForeColor gets that colour with alpha 255.
        bar.ForegroundColor = &H80000000 Or 13 ' COLOR_HIGHLIGHT
        Dim highlight As Color = SystemColors.Highlight
        Assert.Equal(Color.FromArgb(255, highlight.R, highlight.G, highlight.B), bar.ForeColor)
        ' Plain OLE colours are stored as &HBBGGRR, so &H123456 gives red &H56, green &H34 and
        ' blue &H12, and it reads back unchanged.
        bar.BackgroundColor = &H123456
        Assert.Equal(Color.FromArgb(&H56, &H34, &H12), bar.BackColor)
        Assert.Equal(&H123456, bar.BackgroundColor)
    End Sub

End Class
