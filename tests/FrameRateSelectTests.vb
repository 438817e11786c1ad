''' <summary>
''' Checks the frame-rate selector. Each of its ten menu items, clicked through the opened
''' drop-down, must become the only checked rate, set the menu caption and raise Clicked with its
''' position. SetSelectedIndex and ClearCheckedItems must change the checks without any click, only
''' Return may raise EnterPressed, and the selector must stay usable after its window handle is
''' rebuilt.
''' </summary>
Public Class FrameRateSelectTests

    ''' <summary>
    ''' The item names in menu order; the position of each name is the index Clicked is expected to
    ''' report for it.
    ''' </summary>
    Private Shared ReadOnly Names As String() = {"mnu15", "mnu23", "mnu24", "mnu25", "mnu29", "mnu30", "mnu48", "mnu50", "mnu59", "mnu60"}

    <Fact>
    Public Sub PickingEachRateChecksOnlyItAndSetsTheCaption()
        Dim selector = TestUi.Show(New InteropFrameRateSelect.InteropFrameRateSelect())
        Dim menu = TestUi.Field(Of ToolStripMenuItem)(selector, "ToolStripMenuItem1")
        Dim clicked As New List(Of Integer)
        AddHandler selector.Clicked, Sub(i) clicked.Add(i)
        For i As Integer = 0 To Names.Length - 1
            Dim item = TestUi.Field(Of ToolStripMenuItem)(selector, Names(i))
            ' ClickItem clicks at the item's bounds on its owner, so the drop-down is shown and
            ' the message queue pumped before every click.
            menu.ShowDropDown()
            Application.DoEvents()
            TestUi.ClickItem(item)
            Assert.Equal(Names(i), selector.GetSelectedIndex())
            Assert.Equal(item.Text, selector.menuText)
            ' Counting the checked names proves that a click also unchecks the previously picked
            ' rate.
            Assert.Equal(1, Names.Count(Function(n) selector.menuChecked(n)))
        Next
        Assert.Equal(Enumerable.Range(0, 10), clicked)
    End Sub

    <Fact>
    Public Sub SetSelectedIndexChecksTheNamedRateAndClearCheckedItemsClearsAll()
        Dim selector = TestUi.Show(New InteropFrameRateSelect.InteropFrameRateSelect())
        selector.SetSelectedIndex("mnu25")
        Assert.Equal("mnu25", selector.GetSelectedIndex())
        Assert.Equal("PAL (25 fps)", selector.menuText)
        ' An unknown name leaves no rate checked, yet the caption keeps the text of the last valid
        ' rate.
        selector.SetSelectedIndex("unknown")
        Assert.Null(selector.GetSelectedIndex())
        Assert.Equal("PAL (25 fps)", selector.menuText)
        selector.menuChecked("mnu48") = True
        selector.ClearCheckedItems()
        Assert.Null(selector.GetSelectedIndex())
    End Sub

    <Fact>
    Public Sub OnlyEnterRaisesEnterPressed()
        Dim selector = TestUi.Show(New InteropFrameRateSelect.InteropFrameRateSelect())
        Dim pressed As Integer
        AddHandler selector.EnterPressed, Sub() pressed += 1
        Dim typed As New KeyPressEventArgs("a"c)
        TestUi.Raise(selector, "OnKeyPress", typed)
        Assert.Equal(0, pressed)
        Assert.False(typed.Handled)
        TestUi.Raise(selector, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Return)))
        Assert.Equal(1, pressed)
    End Sub

    <Fact>
    Public Sub ABorderStyleChangeKeepsTheControl()
        Dim selector = TestUi.Show(New InteropFrameRateSelect.InteropFrameRateSelect())
        selector.BorderStyle = BorderStyle.FixedSingle ' recreates the window handle
        Application.DoEvents()
        ' After the handle is rebuilt, the control must still be live and still answer selection
        ' calls.
        Assert.False(selector.IsDisposed)
        selector.SetSelectedIndex("mnu25")
        Assert.Equal("mnu25", selector.GetSelectedIndex())
    End Sub

End Class
