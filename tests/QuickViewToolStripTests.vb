''' <summary>
''' Checks the quick-view toolbar on a shown form. A plain button raises ButtonClicked with its
''' name. Each picker button opens its own context menu, and a pick from that menu raises the
''' picker's own event. ButtonEnabled and ButtonChecked act only on the named button.
''' </summary>
Public Class QuickViewToolStripTests

    <Fact>
    Public Sub ClickingAButtonRaisesButtonClickedWithItsName()
        Dim bar = TestUi.Show(New InteropQuickViewToolStrip.InteropQuickViewToolStrip())
        Dim clicked As New List(Of String)
        AddHandler bar.ButtonClicked, Sub(name) clicked.Add(name)
        TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, "Italic"))
        Assert.Equal({"Italic"}, clicked)
    End Sub

    <Fact>
    Public Sub EachPickerOpensItsMenuAndAPickRaisesItsEvent()
        Dim bar = TestUi.Show(New InteropQuickViewToolStrip.InteropQuickViewToolStrip())
        Dim picks As New List(Of String)
        AddHandler bar.StripeDropDownClicked, Sub(name) picks.Add("Stripe " & name)
        AddHandler bar.RowDropDownClicked, Sub(name) picks.Add("Row " & name)
        AddHandler bar.ColorDropDownClicked, Sub(name) picks.Add("Color " & name)
        ' Each triple gives the picker button, the context menu it should open and the item then
        ' picked from that menu.
        For Each pick In {({"Stripe", "cmOutline", "GS83"}), ({"Row", "cmRow", "Row4"}), ({"Color", "cmColor", "Red"})}
            TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, pick(0)))
            Assert.True(TestUi.Field(Of ContextMenuStrip)(bar, pick(1)).Visible)
            TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, pick(2)))
        Next
        Assert.Equal({"Stripe GS83", "Row Row4", "Color Red"}, picks)
    End Sub

    <Fact>
    Public Sub ButtonEnabledAndCheckedActOnTheNamedButton()
        Dim bar = TestUi.Show(New InteropQuickViewToolStrip.InteropQuickViewToolStrip())
        bar.ButtonEnabled("Paste") = False
        bar.ButtonChecked("Italic") = True
        bar.ButtonChecked("Stripe") = True
        Assert.False(bar.ButtonEnabled("Paste"))
        Assert.True(bar.ButtonChecked("Italic"))
        ' Stripe stays unchecked after ButtonChecked sets it to True, unlike Italic.
        Assert.False(bar.ButtonChecked("Stripe"))
        ' A button never set reads as unchecked.
        Assert.False(bar.ButtonChecked("Cut"))
    End Sub

End Class
