Imports ProfileViewer

Public Class ProfileViewerTests

    ''' <summary>A folder with a profiles.dat of three profiles, written as the host writes it; the second links to a missing display file.</summary>
    Private Function ProfilesFolder() As String
        ' The trailing separator lets file names be joined to the folder by plain string
        ' concatenation.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(dir & "tv.dsp", "")
        Dim names() As String = {"Cinema", "Broadcast", "DVD"}
        ' Cinema links to a display file that exists, Broadcast to one that is never written, and
        ' DVD has no link.
        Dim links() As String = {dir & "tv.dsp", dir & "gone.dsp", ""}
        Dim p As New clsProfile.oldProfile
        Dim fn As Integer = FreeFile()
        ' Random mode with record length Len(p) writes each profile as one fixed-size record in
        ' the oldProfile layout.
        FileOpen(fn, dir & "profiles.dat", OpenMode.Random, OpenAccess.Write, OpenShare.Default, Len(p))
        For i As Integer = 0 To 2
            p.profileName = names(i)
            p.EditFontName = "Arial"
            p.EditLineWidth = 30 + i
            p.LinkProfileToDisplay = links(i) <> ""
            p.LinkProfileToDisplayFilename = links(i)
            p.EBUDisplayStandard = CShort(i)
            p.Punctuation.AddDutchEllipsesAtEnd = (i = 1)
            ' Record numbers start at 1, so profile i goes into record i + 1.
            FilePut(fn, p, i + 1)
        Next
        FileClose(fn)
        Return dir
    End Function

    Private Function Viewer(ByVal dir As String) As Form1
        Dim f As New Form1
        ' The path is set before Show so that the profiles listed once the form is shown come from
        ' this folder.
        f.profiles.RoamingAppPath = dir
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Row(ByVal list As ListView, ByVal setting As String) As ListViewItem
        ' First throws if no row has that text, which fails the test.
        Return list.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = setting)
    End Function

    <Fact>
    Public Sub ListsTheProfilesAndMarksAMissingDisplayFile()
        Using f = Viewer(ProfilesFolder())
            Dim lv = TestUi.Field(Of ListView)(f, "lvProfiles")
            Assert.Equal({"Cinema", "Broadcast", "DVD"}, lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            ' Only Broadcast, whose linked file gone.dsp was never written, is shown in Firebrick.
            Assert.Equal({Color.Black, Color.Firebrick, Color.Black}, lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.ForeColor))
            ' One issue, for Broadcast's missing display file.
            Assert.Equal("3 profiles, 1 issue found", TestUi.Field(Of ToolStripStatusLabel)(f, "LabelInfo").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAProfileShowsItsSettingsInTheirGroups()
        Using f = Viewer(ProfilesFolder())
            Dim lv = TestUi.Field(Of ListView)(f, "lvProfiles")
            Dim settings = TestUi.Field(Of ListView)(f, "lvCurrentProfile")
            ' Deselecting the first row before selecting the second leaves Broadcast as the only
            ' selected profile.
            lv.Items(0).Selected = False
            lv.Items(1).Selected = True
            Application.DoEvents()
            Assert.Equal("Editor", Row(settings, "Line width").Group.Name)
            ' Broadcast was written with line width 31, that is 30 + 1.
            Assert.Equal("31", Row(settings, "Line width").SubItems(1).Text)
            ' Broadcast was written with EBUDisplayStandard 1, which the viewer is expected to
            ' show by this name.
            Assert.Equal("Teletext Level-1", Row(settings, "EBU display standard").SubItems(1).Text)
            Assert.Equal("True", Row(settings, "Dutch ellipses").SubItems(1).Text)
            Assert.Equal("Punctuation", Row(settings, "Dutch ellipses").Group.Name)
            Assert.All(settings.Groups.Cast(Of ListViewGroup)(), Sub(g) Assert.NotEmpty(g.Items))
            Dim link = Row(settings, "Link profile to display settings")
            Assert.Equal("Other", link.Group.Name)
            ' With UseItemStyleForSubItems off, the value cell alone can take the Firebrick back
            ' colour while other rows keep theirs.
            Assert.False(link.UseItemStyleForSubItems)
            Assert.Equal(Color.Firebrick, link.SubItems(1).BackColor)
            Assert.NotEqual(Color.Firebrick, Row(settings, "Line width").SubItems(1).BackColor)
            Assert.EndsWith("gone.dsp (FILE NOT FOUND OR INVALID FILE NAME)", Row(settings, "Linked display settings file").SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnotherProfileKeepsTheSelectedSettingRow()
        Using f = Viewer(ProfilesFolder())
            Dim lv = TestUi.Field(Of ListView)(f, "lvProfiles")
            Dim settings = TestUi.Field(Of ListView)(f, "lvCurrentProfile")
            ' A settings row is selected before the profile changes; the same index must still be
            ' selected after the list is refilled for DVD.
            settings.Items(7).Selected = True
            Application.DoEvents()
            lv.Items(0).Selected = False
            lv.Items(2).Selected = True
            Application.DoEvents()
            Assert.Equal("Arial", Row(settings, "Font name").SubItems(1).Text.Trim())
            ' DVD was written with line width 32.
            Assert.Equal("32", Row(settings, "Line width").SubItems(1).Text)
            Assert.Equal({7}, settings.SelectedIndices.Cast(Of Integer)())
        End Using
    End Sub

    <Fact>
    Public Sub WithoutProfilesDatProfilesStaysNothing()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        ' With no profiles.dat in the folder, OpenProfileDataFile must leave Profiles as Nothing.
        Dim p As New clsProfile With {.RoamingAppPath = dir}
        p.OpenProfileDataFile()
        Assert.Null(p.Profiles)
    End Sub

End Class
