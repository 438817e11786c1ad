Imports InteropComboBox

''' <summary>
''' Each test shows a fresh InteropComboBox through TestUi and drives it as its host would.
''' </summary>
Public Class ComboBoxTests

    Private Function Combo() As InteropComboBox.InteropComboBox
        Return TestUi.Show(New InteropComboBox.InteropComboBox())
    End Function

    <Fact>
    Public Sub AddItemAndRemoveItemKeepTheList()
        Dim c = Combo()
        c.AddItem("b")
        c.AddItem("c")
        ' The index argument inserts at that position instead of appending.
        c.AddItem("a", 0)
        Assert.Equal({"a", "b", "c"}, {c.List(0), c.List(1), c.List(2)})
        c.RemoveItem(1)
        ' List is writable and replaces the item in place.
        c.List(1) = "z"
        Assert.Equal(2, c.ListCount)
        Assert.Equal({"a", "z"}, {c.List(0), c.List(1)})
    End Sub

    <Fact>
    Public Sub ListIndexRaisesValueChangedNotIndexChangedAndIgnoresABadIndex()
        Dim c = Combo()
        c.AddItem("a")
        c.AddItem("b")
        Dim raised As New List(Of String)
        AddHandler c.ValueChanged, Sub() raised.Add("Value")
        AddHandler c.IndexChanged, Sub() raised.Add("Index")
        c.ListIndex = 1
        ' Index 5 is past the two items and must leave ListIndex at 1 with no event.
        c.ListIndex = 5
        Assert.Equal(1, c.ListIndex)
        Assert.Equal({"Value"}, raised)
    End Sub

    <Fact>
    Public Sub SortedOrdersTheListAndClearEmptiesIt()
        Dim c = Combo()
        ' Sorted is set before adding, so "a" is placed ahead of "b".
        c.Sorted = True
        c.AddItem("b")
        c.AddItem("a")
        Assert.Equal("a", c.List(0))
        c.Clear()
        Assert.Equal(0, c.ListCount)
    End Sub

    <Fact>
    Public Sub StyleAndTextFollowTheHost()
        Dim c = Combo()
        ' The control starts in style 2.
        Assert.Equal(2, c.Style)
        c.Style = 1
        c.Text = "free text"
        Assert.Equal(1, c.Style)
        Assert.Equal("free text", c.Text)
    End Sub

    ' Key jobs: real key presses from xdotool (XTEST) to the test's window, found by its title;
    ' libuser32.so reads the modifier state back from the X server.
    Private Function Focused(ByVal style As Integer) As InteropComboBox.InteropComboBox
        Dim c = Combo()
        c.Style = style
        ' A unique title lets xdotool's name search find only this test's window.
        c.FindForm().Text = "ComboBoxTests " & Guid.NewGuid().ToString("N")
        Application.DoEvents()
        ' --sync makes xdotool wait until the window is found and focused.
        Xdo("search --sync --name """ & c.FindForm().Text & """ windowfocus --sync")
        ' The inner ComboBox takes focus so the key presses reach it.
        TestUi.Field(Of ComboBox)(c, "ComboBox1").Focus()
        Application.DoEvents()
        Return c
    End Function

    Private Sub Xdo(ByVal args As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            ' The wait is capped at 5 s.
            p.WaitForExit(5000)
        End Using
        TestUi.PumpUntil(Function() False, 0.3) ' lets the X server's key events arrive
    End Sub

    <Fact>
    Public Sub EnterEscAndAltGoToTheHost()
        Dim c = Focused(2)
        Dim raised As New List(Of String)
        AddHandler c.EnterPressed, Sub() raised.Add("Enter")
        AddHandler c.EscPressed, Sub() raised.Add("Esc")
        AddHandler c.AltPressed, Sub(k) raised.Add("Alt " & k)
        Xdo("key Return")
        Xdo("key Escape")
        Xdo("keydown alt")
        Xdo("key a")
        Xdo("keyup alt")
        ' Any AltPressed report carrying ChrW(18) is filtered out, so only the Alt+A report is
        ' compared after Enter and Esc.
        Assert.Equal({"Enter", "Esc", "Alt A"}, raised.Where(Function(r) r <> "Alt " & ChrW(18)))
    End Sub

    <Fact>
    Public Sub TypingGoesThroughTheKeyboardLayout()
        Dim c = Focused(1)
        Xdo("key a")
        Xdo("keydown shift")
        Xdo("key b")
        Xdo("keyup shift")
        ' Shift held while b is pressed must give upper-case "B".
        Assert.Equal("aB", c.Text)
    End Sub

End Class
