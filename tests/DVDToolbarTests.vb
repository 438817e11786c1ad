Imports InteropDVDToolbar

''' <summary>
''' Each test shows a fresh toolbar through TestUi and works its private items by name.
''' </summary>
Public Class DVDToolbarTests

    Private Function Toolbar() As InteropDVDToolbar.InteropDVDToolbar
        Return TestUi.Show(New InteropDVDToolbar.InteropDVDToolbar())
    End Function

    <Fact>
    Public Sub ClickingAButtonRaisesButtonClickedWithItsName()
        Dim bar = Toolbar()
        Dim clicked As New List(Of String)
        AddHandler bar.ButtonClicked, Sub(name) clicked.Add(name)
        ' The click must raise ButtonClicked with the item's name.
        TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, "Save"))
        Assert.Equal({"Save"}, clicked)
    End Sub

    <Fact>
    Public Sub ButtonStateAndCaptionFollowTheHost()
        Dim bar = Toolbar()
        bar.ButtonEnabled("Save") = False
        bar.ButtonChecked("Preview") = True
        ' The caption changes, but the button is still found by its name "Open".
        bar.SetButtonText("Open", "Load")
        Assert.False(bar.ButtonEnabled("Save"))
        Assert.True(bar.ButtonChecked("Preview"))
        ' A button never checked must report False.
        Assert.False(bar.ButtonChecked("Open"))
        Assert.Equal("Load", TestUi.Field(Of ToolStripItem)(bar, "Open").Text)
    End Sub

End Class
