Imports System.Net
Imports InteropToolStripControl

Public Class ToolStripControlTests

    Private Function Toolbar() As InteropToolStripControl.InteropToolStripControl
        Return TestUi.Show(New InteropToolStripControl.InteropToolStripControl())
    End Function

    ''' <summary>
    ''' Looks up the control's private item field by name.
    ''' </summary>
    Private Function Item(ByVal bar As Object, ByVal name As String) As ToolStripItem
        Return TestUi.Field(Of ToolStripItem)(bar, name)
    End Function

    ''' <summary>Presses a split button's arrow, which opens its menu.</summary>
    Private Sub ClickArrow(ByVal item As ToolStripItem)
        ' Bounds are in the owner strip's coordinates. The point is 4 px inside the item's right
        ' edge, vertically centred, which is where the split button's arrow is.
        TestUi.ClickAt(item.Owner, New Point(item.Bounds.Right - 4, item.Bounds.Y + item.Bounds.Height \ 2))
    End Sub

    <Fact>
    Public Sub PlainButtonsAndSplitButtonFacesRaiseTheirEvents()
        Dim bar = Toolbar()
        Dim seen As New List(Of String)
        AddHandler bar.ButtonClicked, Sub(name) seen.Add("Button " & name)
        AddHandler bar.OpenButtonClicked, Sub() seen.Add("Open")
        AddHandler bar.ExportButtonClicked, Sub() seen.Add("Export")
        AddHandler bar.BackupButtonClicked, Sub() seen.Add("Backup")
        AddHandler bar.FileCleanSettingsClicked, Sub() seen.Add("CleanSettings")
        AddHandler bar.ChecksButtonClicked, Sub() seen.Add("Checks")
        AddHandler bar.DisplaySettingsClicked, Sub() seen.Add("Display")
        ' FileNew and ProfileButton go to the shared ButtonClicked event with their name. Every
        ' other face raises its own event. The exact list afterwards shows that each click raised
        ' exactly one event, in click order.
        For Each name In {"FileNew", "FileOpen", "FileExport", "FileBackups", "FileClean", "Checks", "DisplaySettings", "ProfileButton"}
            TestUi.ClickItem(Item(bar, name))
        Next
        Assert.Equal({"Button FileNew", "Open", "Export", "Backup", "CleanSettings", "Checks", "Display", "Button ProfileButton"}, seen)
        ' A face is not the arrow: no menu opens.
        Assert.All({"cmFiles", "cmExport", "cmBackups", "cmClean", "cmChecks", "cmDisplay", "cmProfile"}, Sub(menu) Assert.False(TestUi.Field(Of ContextMenuStrip)(bar, menu).Visible, menu))
    End Sub

    <Fact>
    Public Sub ArrowsOpenTheirMenusAndPicksRaiseTheirEvents()
        Dim bar = Toolbar()
        Dim seen As New List(Of String)
        AddHandler bar.ExportDropDownClicked, Sub(name) seen.Add("Export " & name)
        AddHandler bar.FileCleanClicked, Sub() seen.Add("Clean")
        AddHandler bar.AspectDropDownClicked, Sub(name) seen.Add("Aspect " & name)
        AddHandler bar.VideoFormatDropDownClicked, Sub(text) seen.Add("Format " & text)
        Dim cmExport = TestUi.Field(Of ContextMenuStrip)(bar, "cmExport")
        ClickArrow(Item(bar, "FileExport"))
        Assert.True(cmExport.Visible)
        ' Picking an export format reports the item's name.
        TestUi.ClickItem(Item(bar, "SubRipToolStripMenuItem"))
        ClickArrow(Item(bar, "FileClean"))
        TestUi.ClickItem(Item(bar, "CleanFileToolStripMenuItem"))
        ClickArrow(Item(bar, "DisplaySettings"))
        Assert.True(TestUi.Field(Of ContextMenuStrip)(bar, "cmDisplay").Visible)
        ' Both items sit in submenus. The parent's drop-down is opened first so the item can be
        ' clicked.
        For Each pick In {"aspect169", "HD1920X1080ToolStripMenuItem"}
            CType(Item(bar, pick).OwnerItem, ToolStripMenuItem).ShowDropDown()
            TestUi.ClickItem(Item(bar, pick))
        Next
        ' The format event carries the item's text, while the export and aspect events carry the
        ' name.
        Assert.Equal({"Export SubRipToolStripMenuItem", "Clean", "Aspect aspect169", "Format HD (1920 x 1080)"}, seen)
        ' Picking a format also writes it into the display button's tooltip after "Display
        ' settings - ".
        Assert.Equal("Display settings - HD (1920 x 1080)", Item(bar, "DisplaySettings").ToolTipText)
    End Sub

    <Fact>
    Public Sub OpenMenuListsTheHostsItemsAndReportsThePick()
        Dim bar = Toolbar()
        Dim picked As String = Nothing
        AddHandler bar.OpenDropDownClicked, Sub(name, index) picked = name & "@" & index
        For Each f In {"a.srt", "b.srt", "c.srt"}
            ' Each entry is added to cmFiles under its own text as the key, which lets it be
            ' looked up later as Items("c.srt").
            bar.AddMenuItem(f)
        Next
        ' Removing b.srt shifts c.srt from index 2 to index 1. The reported "c.srt@1" shows the
        ' index is the item's current position in the menu.
        bar.RemoveMenuItem("b.srt")
        Dim cmFiles = TestUi.Field(Of ContextMenuStrip)(bar, "cmFiles")
        ClickArrow(Item(bar, "FileOpen"))
        Assert.True(cmFiles.Visible)
        TestUi.ClickItem(cmFiles.Items("c.srt"))
        Assert.Equal("c.srt@1", picked)
        bar.ClearOpenDropDownItems()
        Assert.Equal(0, cmFiles.Items.Count)
    End Sub

    <Fact>
    Public Sub StatusIconsAndTooltipsFollowTheHost()
        Dim bar = Toolbar()
        bar.SwitchImages(True)
        bar.SetBackupStatus(True)
        ' The text names what the next click would do, so with backups on the item offers "Disable
        ' Backups".
        Assert.Equal("Disable Backups", Item(bar, "EnableBackups").Text)
        bar.SwitchImages(False)
        bar.SetBackupStatus(False)
        Assert.Equal("Enable Backups", Item(bar, "EnableBackups").Text)
        Dim sync = Item(bar, "syncvideotosubs")
        Dim before = sync.Image
        bar.SetLivePreviewBitmap(True)
        bar.SyncTooltip("Live preview on")
        ' SetLivePreviewBitmap swaps in a different image object rather than leaving the old one.
        Assert.NotSame(before, sync.Image)
        Assert.Equal("Live preview on", sync.ToolTipText)
    End Sub

    <Fact>
    Public Sub ButtonStateFollowsTheHost()
        Dim bar = Toolbar()
        ' Names can refer to separators as well as buttons.
        bar.ButtonVisible("ToolStripSeparator1") = False
        bar.ButtonVisible("FileOpen") = False
        bar.ButtonEnabled("Checks") = False
        bar.ButtonChecked("Waveform") = True
        Assert.False(bar.ButtonVisible("ToolStripSeparator1"))
        Assert.False(bar.ButtonVisible("FileOpen"))
        Assert.True(bar.ButtonVisible("FileNew"))
        ' An unknown name reads as not visible instead of throwing.
        Assert.False(bar.ButtonVisible("NoSuchButton"))
        Assert.False(bar.ButtonEnabled("Checks"))
        Assert.True(bar.ButtonChecked("Waveform"))
        Assert.False(bar.ButtonChecked("Checks"))
    End Sub

    ''' <summary>The control's My.Settings.</summary>
    Private Function Settings(ByVal bar As Object) As System.Configuration.ApplicationSettingsBase
        ' My.Settings is generated as a Friend class in the control's assembly, so its Default
        ' instance is reached by reflection. Values read or written through its indexer are shared
        ' by every toolbar in the process.
        Return CType(bar.GetType().Assembly.GetType("InteropToolStripControl.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    <Fact>
    Public Sub LayoutIsSavedRestoredAndReset()
        Dim bar = Toolbar()
        Dim strip = TestUi.Field(Of ToolStrip)(bar, "ToolStripMain")
        ' With nothing saved yet (test.sh starts from an empty settings folder), LoadLayout gives
        ' the default layout, with Update last.
        bar.LoadLayout()
        ' The default layout ends with Options and then Update.
        Assert.Equal({"Options", "Update"}, strip.Items.Cast(Of ToolStripItem)().Skip(strip.Items.Count - 2).Select(Function(i) i.Name))
        ' Inserting an item the strip already holds moves it to the front. The count check on the
        ' second toolbar shows it is not duplicated.
        strip.Items.Insert(0, Item(bar, "Options"))
        ' The second toolbar starts fresh, so finding Options first there proves the order was
        ' stored in settings and not kept on the instance.
        bar.SaveLayout()
        Dim other = Toolbar()
        other.LoadLayout()
        Dim otherStrip = TestUi.Field(Of ToolStrip)(other, "ToolStripMain")
        Assert.Equal("Options", otherStrip.Items(0).Name)
        Assert.Equal(strip.Items.Count, otherStrip.Items.Count)

        Dim reset = False, customise = False
        AddHandler other.DefaultLayoutButtonClicked, Sub() reset = True
        AddHandler other.AddOrRemoveButtonsClicked, Sub() customise = True
        Dim menu = TestUi.Field(Of ContextMenuStrip)(other, "ContextMenuStrip1")
        ' Clicking an item closes the menu, so it is shown again before each pick.
        menu.Show(other, New Point(5, 5))
        TestUi.ClickItem(Item(other, "AddOrRemoveButtonsToolStripMenuItem"))
        menu.Show(other, New Point(5, 5))
        TestUi.ClickItem(Item(other, "DefaultLayoutToolStripMenuItem"))
        Assert.True(customise And reset)
        ' Resetting puts FileNew back first and Update last and right-aligned.
        Assert.Equal("FileNew", otherStrip.Items(0).Name)
        Assert.Equal("Update", otherStrip.Items(otherStrip.Items.Count - 1).Name)
        Assert.Equal(ToolStripItemAlignment.Right, Item(other, "Update").Alignment)
        ' A third fresh toolbar still loads FileNew first, so the reset layout was saved as well.
        Dim third = Toolbar()
        third.LoadLayout()
        Assert.Equal("FileNew", TestUi.Field(Of ToolStrip)(third, "ToolStripMain").Items(0).Name)
    End Sub

    <Fact>
    Public Sub LoadLayoutKeepsTheItemsWhenNoSavedNameMatches()
        Dim bar = Toolbar()
        Dim strip = TestUi.Field(Of ToolStrip)(bar, "ToolStripMain")
        Dim count = strip.Items.Count
        ' The stored list is kept and restored in Finally, because the settings are shared and
        ' would change the layout other tests load.
        Dim saved = Settings(bar)("ToolbarItems")
        Try
            ' An empty list keeps the toolbar; a name no item has any more is skipped.
            Settings(bar)("ToolbarItems") = New Specialized.StringCollection()
            bar.LoadLayout()
            Assert.Equal(count, strip.Items.Count)
            Dim names As New Specialized.StringCollection()
            names.AddRange({"Find", "FindAgain", "FileNew"})
            Settings(bar)("ToolbarItems") = names
            bar.LoadLayout()
            ' With a non-empty list, the strip keeps only the named items that exist, in saved
            ' order. FindAgain matches nothing and is skipped, and every unlisted item is removed.
            Assert.Equal({"Find", "FileNew"}, strip.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Name))
        Finally
            Settings(bar)("ToolbarItems") = saved
        End Try
    End Sub

    ''' <summary>Serves the given text for every request on 127.0.0.1 and points both update settings at it.</summary>
    Private Function Serve(ByVal bar As Object, ByVal answer As Func(Of String, String)) As HttpListener
        ' Port 0 lets the system pick a free port. The probe is stopped so HttpListener can bind
        ' that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        Dim server As New HttpListener()
        server.Prefixes.Add(url)
        server.Start()
        ' Requests are answered on a background loop, with the body chosen by the request path.
        ' Once the server stops, GetContext throws, the empty Catch swallows the exception, and
        ' the loop ends because IsListening is False.
        Threading.Tasks.Task.Run(Sub()
                                     While server.IsListening
                                         Try
                                             Dim ctx = server.GetContext()
                                             Dim body = Text.Encoding.UTF8.GetBytes(answer(ctx.Request.Url.AbsolutePath))
                                             ctx.Response.ContentLength64 = body.Length
                                             ctx.Response.OutputStream.Write(body, 0, body.Length)
                                             ctx.Response.Close()
                                         Catch ex As Exception
                                         End Try
                                     End While
                                 End Sub)
        ' Both settings point at the same server. Only the path decides which text comes back.
        Settings(bar)("UpdateVersionUrl") = url & "version.txt"
        Settings(bar)("UpdateChangesUrl") = url & "changes.txt"
        Return server
    End Function

    <Fact>
    Public Sub UpdateCheckComparesTheServedVersionAndFetchesTheChanges()
        Dim bar = Toolbar()
        Dim version = "6" & vbCrLf & "3"
        Dim server = Serve(bar, Function(path) If(path = "/version.txt", version, "Fixed the ruler." & vbCrLf))
        Try
            ' The served pair is compared against the given pair with the first number first. 6
            ' then 3 is newer than 5 then 12 even though 3 < 12. Against 6 then 2 the second
            ' number decides.
            Assert.True(bar.CheckForUpdates(5, 12))
            Assert.True(Item(bar, "Update").Enabled)
            Assert.True(bar.CheckForUpdates(6, 2))
            ' An equal version is not an update.
            Assert.False(bar.CheckForUpdates(6, 3))
            version = "4" & vbCrLf & "20"
            Assert.False(bar.CheckForUpdates(5, 12))
            Assert.Equal("No updates are currently available", Item(bar, "Update").ToolTipText)
            version = "six" & vbCrLf & "3"
            ' A first line that is not a number gives False rather than an exception.
            Assert.False(bar.CheckForUpdates(5, 12))
            ' The changes text comes back verbatim, trailing line break included.
            Assert.Equal("Fixed the ruler." & vbCrLf, bar.GetWebChangesFile())
        Finally
            ' Stopping the listener also ends the serving loop.
            server.Stop()
        End Try
    End Sub

End Class
