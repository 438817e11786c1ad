Imports InteropUserControlLibrary1

Public Class TrackBarTests

    Private Function Bar() As InteropTrackBar
        Return TestUi.Show(New InteropTrackBar())
    End Function

    Private Function Slider(ByVal bar As InteropTrackBar) As Control
        Return TestUi.Field(Of Control)(bar, "vTrackBar")
    End Function

    ' Mouse input on the slider control, as the window system delivers it.
    Private Sub Mouse(ByVal target As Control, ByVal handler As String, ByVal button As MouseButtons, ByVal p As Point)
        ' The slider's named mouse handler receives a single click with no wheel delta. DoEvents
        ' then lets posted work finish before anything is asserted.
        TestUi.Raise(target, handler, New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ValueStaysBetweenMinAndMax()
        Dim b = Bar()
        ' Max defaults to 5000.
        Assert.Equal(5000, b.Max)
        b.Max = 200
        b.Min = 10
        b.Value = 500
        ' Out-of-range values are clamped: 500 becomes 200 and 5 becomes 10.
        Assert.Equal(200, b.Value)
        b.Value = 5
        Assert.Equal(10, b.Value)
        b.Max = 50
        b.Value = 40
        ' Raising Min above the current value 40 pulls the value up to 45.
        b.Min = 45
        Assert.Equal(45, b.Value)
    End Sub

    <Fact>
    Public Sub SettingValueRaisesValueChangedOnceAChange()
        Dim b = Bar()
        Dim changes As Integer
        AddHandler b.ValueChanged, Sub() changes += 1
        b.Value = 100
        ' Setting the same value again raises nothing.
        b.Value = 100
        Assert.Equal(1, changes)
    End Sub

    <Fact>
    Public Sub DraggingTheSliderScrollsTowardsTheMouse()
        Dim b = Bar()
        Dim s As Control = Slider(b)
        Dim seen As New List(Of String)
        AddHandler b.MouseDown, Sub() seen.Add("MouseDown:" & b.MouseIsDown)
        AddHandler b.MouseMove, Sub() seen.Add("MouseMove")
        AddHandler b.Scroll, Sub() seen.Add("Scroll:" & b.MouseIsDown)
        AddHandler b.MouseUp, Sub() seen.Add("MouseUp:" & b.MouseIsDown)
        Dim y As Integer = s.Height \ 2
        Mouse(s, "OnMouseDown", MouseButtons.Left, New Point(b.SliderWidth \ 2, y))
        Mouse(s, "OnMouseMove", MouseButtons.Left, New Point(s.Width \ 2, y))
        Mouse(s, "OnMouseUp", MouseButtons.Left, New Point(s.Width \ 2, y))
        ' MouseIsDown is still True while Scroll fires and is already False when MouseUp is
        ' raised.
        Assert.Equal({"MouseDown:True", "MouseMove", "Scroll:True", "MouseUp:False"}, seen)
        ' Dragging to mid-width moves the value to about half of 0 to 5000.
        Assert.InRange(b.Value, 2300, 2700)
        Assert.False(b.MouseIsDown)
    End Sub

    <Fact>
    Public Sub TrackPagesByLargeChangeAndButtonsStepBySmallChange()
        Dim b = Bar()
        Dim s As Control = Slider(b)
        ' With JumpToMouse off, a press on the track pages by LargeChange, taking the value from 0
        ' to 300. The press near the right edge, with the up/down buttons shown, then steps by
        ' SmallChange: 300 + 7 = 307. Each press is ended with KillMouse before the value is read.
        b.JumpToMouse = False
        b.LargeChange = 300
        b.SmallChange = 7
        b.ShowUpDown = True
        Mouse(s, "OnMouseDown", MouseButtons.Left, New Point(s.Width \ 2, s.Height \ 2))
        b.KillMouse()
        Assert.Equal(300, b.Value)
        Mouse(s, "OnMouseDown", MouseButtons.Left, New Point(s.Width - 2, s.Height \ 2))
        b.KillMouse()
        Assert.Equal(307, b.Value)
    End Sub

    <Fact>
    Public Sub SliderWidthAndHeightKeepTheOtherDimension()
        Dim b = Bar()
        b.SliderWidth = 12
        ' Setting the width to 12 gives a height of 15. Setting the height afterwards leaves the
        ' width at 12.
        Assert.Equal(15, b.SliderHeight)
        b.SliderHeight = 20
        Assert.Equal(12, b.SliderWidth)
    End Sub

    <Fact>
    Public Sub ColoursCrossAsOleColours()
        Dim b = Bar()
        b.ColorUpFace = &H3366CC
        Dim face As Color = TestUi.Field(Of gTrackBar.gTrackBar)(b, "vTrackBar").ColorUp.Face
        ' The OLE colour holds red in the low byte. &H3366CC therefore becomes red CC, green 66,
        ' blue 33, and the getter converts it back to the same number.
        Assert.Equal(Color.FromArgb(&HCC, &H66, &H33), face)
        Assert.Equal(&H3366CC, b.ColorUpFace)
    End Sub

End Class
