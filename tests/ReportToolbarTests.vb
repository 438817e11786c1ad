''' <summary>
''' Checks the report toolbar. The three mode buttons switch Mode among 0, 1 and 2 with exactly one
''' of them checked, while ErrorMode and the Sort button follow mode 0. A click raises ButtonClicked
''' with the item name, and ButtonEnabled and ButtonChecked act on the named item, with an unknown
''' name reading as not enabled.
''' </summary>
Public Class ReportToolbarTests

    <Fact>
    Public Sub ModeSwitchSetsModeAndEnablesSortOnlyForErrors()
        Dim bar = TestUi.Show(New InteropReportToolbar.InteropReportToolbar())
        Dim sort = TestUi.Field(Of ToolStripItem)(bar, "btnSort")
        Assert.Equal(0, bar.Mode)
        ' Each pair is the button to click and the Mode it should set; Errors comes last to prove
        ' the switch back to 0.
        For Each mode In {({"btnStats", 1}), ({"btnReferences", 2}), ({"btnErrors", 0})}
            TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, CStr(mode(0))))
            Assert.Equal(mode(1), bar.Mode)
            Assert.Equal(bar.Mode = 0, bar.ErrorMode)
            Assert.Equal(bar.Mode = 0, sort.Enabled)
            Assert.Equal({"btnErrors", "btnStats", "btnReferences"}.Where(Function(n) bar.ButtonChecked(n)), {CStr(mode(0))})
        Next
    End Sub

    <Fact>
    Public Sub ClickingAButtonRaisesButtonClickedWithItsName()
        Dim bar = TestUi.Show(New InteropReportToolbar.InteropReportToolbar())
        Dim clicked As New List(Of String)
        AddHandler bar.ButtonClicked, Sub(name) clicked.Add(name)
        TestUi.ClickItem(TestUi.Field(Of ToolStripItem)(bar, "btnPrint"))
        Assert.Equal({"btnPrint"}, clicked)
    End Sub

    <Fact>
    Public Sub ButtonEnabledAndCheckedActOnTheNamedButton()
        Dim bar = TestUi.Show(New InteropReportToolbar.InteropReportToolbar())
        bar.ButtonEnabled("btnSave") = False
        bar.ButtonChecked("btnRefresh") = True
        Assert.False(bar.ButtonEnabled("btnSave"))
        Assert.True(bar.ButtonChecked("btnRefresh"))
        Assert.False(bar.ButtonEnabled("unknown"))
    End Sub

End Class
