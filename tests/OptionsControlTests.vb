''' <summary>
''' Checks that the options toolbar keeps exactly one of its eight page buttons checked. A user
''' click checks the clicked page and raises Clicked with its position in Pages, even when the same
''' page is clicked again. SetToolStripIndex checks a page without raising Clicked.
''' </summary>
Public Class OptionsControlTests

    Private Shared ReadOnly Pages As String() = {"General", "Parameters", "Checks", "TextEditing", "CueEditing", "Files", "Customise", "Media"}

    ''' <summary>
    ''' Returns the name of every checked page button, each found by its field name.
    ''' </summary>
    Private Shared Function Checked(ByVal control As InteropOptionsControl.InteropUserControl) As String()
        Return Pages.Where(Function(p) TestUi.Field(Of ToolStripButton)(control, p).Checked).ToArray()
    End Function

    <Fact>
    Public Sub AClickChecksOnlyThatPageAndRaisesClicked()
        Dim options = TestUi.Show(New InteropOptionsControl.InteropUserControl())
        Dim clicked As New List(Of Integer)
        AddHandler options.Clicked, Sub(i) clicked.Add(i)
        For Each page As String In {"Checks", "Media", "General", "General"}
            TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(options, page))
            Assert.Equal({page}, Checked(options))
        Next
        Assert.Equal({2, 7, 0, 0}, clicked)
    End Sub

    <Fact>
    Public Sub SetToolStripIndexChecksOnlyThatPageAndRaisesNothing()
        Dim options = TestUi.Show(New InteropOptionsControl.InteropUserControl())
        Dim clicked As New List(Of Integer)
        AddHandler options.Clicked, Sub(i) clicked.Add(i)
        options.SetToolStripIndex("Files")
        Assert.Equal({"Files"}, Checked(options))
        Assert.Empty(clicked)
    End Sub

End Class
