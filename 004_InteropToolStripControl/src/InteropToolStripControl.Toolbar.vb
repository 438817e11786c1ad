' Hosts a tool strip inside a user control and turns clicks on its buttons, split buttons and
' context menus into events, most carrying the clicked item's Name, for the host code to handle.
' Public methods let the host show or hide buttons, set tooltips and images, and fill or close the
' file-open menu. WndProc and ValidationHandler turn window messages and child focus changes into
' Enter, Leave, Validating and Validated events. SaveLayout and LoadLayout store and restore the
' toolbar's item order in My.Settings.ToolbarItems, and DefaultLayout rebuilds and saves a fixed
' order. CheckForUpdates downloads a version file, compares its two numbers with the caller's, and
' enables the Update button only when the file is newer.
Partial Public Class InteropToolStripControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Items are typed as Object, so Name and Visible are resolved by late binding at run time.
    ''' Only top-level toolbar items are searched, not drop-down entries. Get returns the Visible of
    ''' the first item whose Name matches, or False when none does. Set applies to every item with
    ''' that name and does nothing when none matches.
    ''' </summary>
    Public Property ButtonVisible(ByVal buttonName As String) As Boolean
        Get
            For Each item As Object In ToolStripMain.Items
                If item.name = buttonName Then Return CBool(item.Visible)
            Next
            Return False
        End Get
        Set(value As Boolean)
            For Each item As Object In ToolStripMain.Items
                If item.name = buttonName Then
                    item.Visible = value
                End If
            Next
        End Set
    End Property

    Public Property BackupTooltip As String
        Get
            Return FileBackups.ToolTipText
        End Get
        Set
            FileBackups.ToolTipText = Value
        End Set
    End Property

    Public Property DisplaySettingsTooltip As String
        Get
            Return DisplaySettings.ToolTipText
        End Get
        Set
            DisplaySettings.ToolTipText = Value
        End Set
    End Property
    ''' <summary>
    ''' CheckForUpdates overwrites this tooltip each time it runs, so a value set here lasts only
    ''' until the next check.
    ''' </summary>
    Public Property UpdateTooltip As String
        Get
            Return Update.ToolTipText
        End Get
        Set(value As String)
            Update.ToolTipText = value
        End Set
    End Property

#Region "Control lifetime"

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus

        ActiveXControlHelpers.HandleFocus(Me)

    End Sub

#End Region

#Region "Constructor and Messagepump"

    ''' <summary>
    ''' The renderers are assigned after InitializeComponent because the tool strip and the context
    ''' menus must exist before their Renderer can be set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Call OnCreateControl()
        Application.EnableVisualStyles()

        ' The DirectCast on the next line throws InvalidCastException during construction unless
        ' clsMyToolStripRenderer derives from ToolStripProfessionalRenderer.
        ToolStripMain.Renderer = New clsMyToolStripRenderer()

        DirectCast(ToolStripMain.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False  ' <-- Removes white border between the toolstrip buttons and subs broder below

        ' The nine menus given a renderer here are the same nine that the split-button MouseDown
        ' handlers open by hand.
        cmBackups.Renderer = New clsMyContextMenuRenderer()
        cmChecks.Renderer = New clsMyContextMenuRenderer()
        cmClean.Renderer = New clsMyContextMenuRenderer()
        cmDisplay.Renderer = New clsMyContextMenuRenderer()
        cmExport.Renderer = New clsMyContextMenuRenderer()
        cmFiles.Renderer = New clsMyContextMenuRenderer()
        cmImport.Renderer = New clsMyContextMenuRenderer()
        cmProfile.Renderer = New clsMyContextMenuRenderer()
        cmPunctuation.Renderer = New clsMyContextMenuRenderer()
        Dock = DockStyle.Top
        ' Releasing mouse capture is repeated before most events below are raised, so that the
        ' tool strip does not keep the mouse while host code runs or opens a window.
        ToolStripMain.Capture = False


    End Sub

    <System.Security.Permissions.SecurityPermission( _
        System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' These are the standard Windows message numbers; only the first three are matched
        ' directly, and the two button-down codes are compared against the WParam of
        ' WM_PARENTNOTIFY.
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_DESTROY As Integer = &H2
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        ' Listen for operating system messages.

        Select Case m.Msg

            ' Enter is raised straight from the focus message, so Enter handlers run even when
            ' focus arrives from outside any WinForms container.
            Case WM_SETFOCUS

                OnEnter(New System.EventArgs)

            Case WM_PARENTNOTIFY

                    ' WM_PARENTNOTIFY arrives when a child window is clicked. Enter is raised only
                    ' when focus is not already inside this control, so repeated clicks on
                    ' children do not raise Enter again.
                    If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
                        If Me.ContainsFocus Then
                            ' special case if we already have focus. 
                            ' continue processing this message
                        Else
                            OnEnter(New System.EventArgs)
                        End If

                    End If

            Case WM_DESTROY
                ' The control disposes itself once when its window is destroyed. It skips this
                ' while already disposing or disposed, and while RecreatingHandle is set, because
                ' a recreated handle destroys the old window while the control lives on.
                If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                    Me.Dispose()
                    GC.Collect()
                End If

        End Select

        ' Call Usercontrol's WndProc, so everyting else gets handled
        MyBase.WndProc(m)

    End Sub

#End Region

#Region "Main public functions called by VB6 code"


    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        ' Each child added to this control is passed to the helper with ValidationHandler as the
        ' callback, which connects child focus changes to the Leave and validation logic below.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

    End Sub

    ''' <summary>
    ''' Does nothing while focus is still anywhere inside this control. Otherwise it raises Leave
    ''' and, when CausesValidation is set, raises Validating with a fresh CancelEventArgs. If a
    ''' handler sets Cancel, focus returns to ActiveControl; if not, Validated is raised with the
    ''' original args.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.ContainsFocus Then Exit Sub
        OnLeave(e)
        If Me.CausesValidation Then
            Dim ea As New System.ComponentModel.CancelEventArgs

            OnValidating(ea)
            If ea.Cancel Then
                If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The item's Name is set to its text so that RemoveMenuItem and the OpenDropDownClicked event
    ''' can identify it. Adding the same name twice creates two items.
    ''' </summary>
    Public Sub AddMenuItem(ByVal menuItemName As String)

        Dim mItem As New ToolStripMenuItem(menuItemName)
        cmFiles.Items.Add(mItem)
        mItem.Name = menuItemName
    End Sub
    Public Sub RemoveMenuItem(ByVal menuItemName As String)

        Try
            ' Enumerates an array copy, because removing from cmFiles.Items while enumerating it
            ' directly would throw. Every item with a matching name is removed, and any exception
            ' is swallowed.
            For Each mItem As ToolStripItem In cmFiles.Items.Cast(Of ToolStripItem)().ToArray()
                If mItem.Name = menuItemName Then
                    cmFiles.Items.Remove(mItem)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ClearOpenDropDownItems()
        cmFiles.Items.Clear()
    End Sub

    Public Sub CloseFileOpenDropDown()
        cmFiles.Close()
    End Sub

    Public Sub CloseDisplaySettingsDropDown()
        cmDisplay.Close()
    End Sub

    Public Sub CloseFileExportDropDown()
        cmExport.Close()
    End Sub
    Public Sub CloseFileImportDropDown()
        cmImport.Close()
    End Sub

    Public Sub CloseProfileButtonDropDown()
        cmProfile.Close()
    End Sub

    ''' <summary>
    ''' The image set is chosen by m_modernIcons. The menu text offers the opposite action, and
    ''' m_backUpsEnabled records the new state.
    ''' </summary>
    Public Sub SetBackupStatus(ByVal value As Boolean)
        If value Then
            If m_modernIcons Then
                FileBackups.Image = My.Resources.backups_on_new
            Else
                FileBackups.Image = My.Resources.backuparrow_on_10
            End If

            EnableBackups.Text = "Disable Backups"
            m_backUpsEnabled = True

        Else
            If m_modernIcons Then
                FileBackups.Image = My.Resources.backups_off_new
            Else
                FileBackups.Image = My.Resources.backuparrow_off_10
            End If

            EnableBackups.Text = "Enable Backups"
            m_backUpsEnabled = False

        End If

    End Sub

    Public Sub SetLivePreviewBitmap(ByVal enabled As Boolean)
        If enabled Then
            ' The red arrow marks live preview as on.
            syncvideotosubs.Image = My.Resources.SyncArrowRed
        Else
            syncvideotosubs.Image = My.Resources.SyncArrow
        End If


    End Sub

    Public Sub SyncTooltip(msg As String)
        syncvideotosubs.ToolTipText = msg
    End Sub


#End Region

#Region "Extra functionality - context menus, dialogs, events"
    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked

        ' The exact type test excludes subclasses, so split and drop-down buttons never raise
        ' ButtonClicked here; ProfileButton_ButtonClick raises it for the profile button with a
        ' literal name instead.
        If e.ClickedItem.GetType Is GetType(ToolStripButton) Then
            ToolStripMain.Capture = False
            RaiseEvent ButtonClicked(e.ClickedItem.Name)
        End If

    End Sub
    Private Sub FileOpen_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileOpen.ButtonClick
        RaiseEvent OpenButtonClicked()

    End Sub
    Private Sub FileOpen_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmFiles.ItemClicked
        ' Zero-based position in cmFiles. For example, with an empty menu and three items added
        ' through AddMenuItem, clicking the third gives index 2.
        Dim index As Integer = cmFiles.Items.IndexOf(e.ClickedItem)
        ToolStripMain.Capture = False
        RaiseEvent OpenDropDownClicked(e.ClickedItem.Name, index)
    End Sub

    Private Sub FileImport_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileImport.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent ImportButtonClicked()

    End Sub
    Private Sub FileImport_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmImport.ItemClicked
        RaiseEvent ImportDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub FileExport_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileExport.ButtonClick
        Try
            ToolStripMain.Capture = False
            RaiseEvent ExportButtonClicked()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FileExport_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmExport.ItemClicked
        RaiseEvent ExportDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub FileBackups_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileBackups.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent BackupButtonClicked()

    End Sub
    Private Sub FileBackups_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmBackups.ItemClicked
        RaiseEvent BackupDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub ProfileButton_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProfileButton.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent ButtonClicked("ProfileButton")

    End Sub
    Private Sub ProfileButton_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmProfile.ItemClicked
        RaiseEvent ProfileDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub DisplaySettings_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmDisplay.ItemClicked
        ToolStripMain.Capture = False
        RaiseEvent DisplaySettingsDropDownClicked(e.ClickedItem.Name)
    End Sub

    ''' <summary>
    ''' One handler serves every target-format item. The tooltip becomes "Display settings - "
    ''' followed by the clicked item's own text, so it always names the last format chosen.
    ''' </summary>
    Private Sub TargetVideoFormatItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PAL720X57643ToolStripMenuItem.Click, NTSC720X48043ToolStripMenuItem.Click, ULTECH720X512ToolStripMenuItem.Click, HD1280X720ToolStripMenuItem.Click, HD1920X1080ToolStripMenuItem.Click, KFlat1998X1080ToolStripMenuItem.Click, KScope2048X858ToolStripMenuItem.Click, PAL720X57654ToolStripMenuItem.Click, NTSC720X48064ToolStripMenuItem.Click, KFlat3996X2160ToolStripMenuItem.Click, KScope1714X4096ToolStripMenuItem.Click
        ToolStripMain.Capture = False
        DisplaySettings.ToolTipText = "Display settings - " & CType(sender, ToolStripMenuItem).Text
    End Sub

    ''' <summary>
    ''' The split button's main part raises FileCleanSettingsClicked, while only
    ''' CleanFileToolStripMenuItem raises FileCleanClicked.
    ''' </summary>
    Private Sub FileClean_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileClean.ButtonClick
        RaiseEvent FileCleanSettingsClicked()
    End Sub
    Private Sub CleanFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CleanFileToolStripMenuItem.Click
        RaiseEvent FileCleanClicked()
    End Sub

    Private Sub VideoAspectRatio_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles VideoAspectRatio.DropDownItemClicked
        RaiseEvent AspectDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub VideoFormat_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles VideoFormat.DropDownItemClicked
        ToolStripMain.Capture = False
        ' Unlike the other drop-down handlers, this one passes the item's Text rather than its
        ' Name, so the host gets the displayed caption.
        RaiseEvent VideoFormatDropDownClicked(e.ClickedItem.Text)
    End Sub

    Private Sub Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Update.Click
        ToolStripMain.Capture = False
        ' The text returned by GetWebChangesFile goes at the top of the prompt.
        ' UpdateButtonClicked is raised only when the user presses OK.
        If MsgBox(GetWebChangesFile() & vbCrLf & vbCrLf & "Do you want to update now?", vbInformation + vbOKCancel, "Update Spot") = MsgBoxResult.Ok Then RaiseEvent UpdateButtonClicked()
        
    End Sub

    Private Sub DisplaySettings_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisplaySettings.ButtonClick
        RaiseEvent DisplaySettingsClicked()
    End Sub

    Private Sub Checks_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Checks.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent ChecksButtonClicked()
    End Sub
    Private Sub Checks_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmChecks.ItemClicked
        ToolStripMain.Capture = False
        ' The event carries no item, so every entry in cmChecks produces the same event.
        RaiseEvent ChecksDropDownClicked()
    End Sub

    Private Sub CheckPunctuation_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckPunctuation.ButtonClick

        ToolStripMain.Capture = False
        RaiseEvent PunctuationSettingsClicked()
    End Sub

    ''' <summary>
    ''' The main part of this split button raises PunctuationSettingsClicked, while every item in
    ''' its menu raises CheckPunctuationButtonClicked.
    ''' </summary>
    Private Sub CheckPunctuation_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmPunctuation.ItemClicked

        ToolStripMain.Capture = False
        RaiseEvent CheckPunctuationButtonClicked()

    End Sub

    ''' <summary>
    ''' fName, fSize and fBold are in/out. The dialog opens on the given name and size in Regular
    ''' style, and the incoming fBold is not used. On OK the chosen font's name, size and bold flag
    ''' are written back and True is returned. On cancel the arguments stay unchanged and False is
    ''' returned. A zero or negative fSize makes the Font constructor throw before the dialog opens.
    ''' </summary>
    Public Function GetDisplayFont(ByRef fName As String, ByRef fSize As Single, ByRef fBold As Boolean) As Boolean
        Dim FontDialog As New FontDialog

        Dim InitFont As Font
        InitFont = New Font(fName, fSize, FontStyle.Regular)

        FontDialog.AllowScriptChange = True
        FontDialog.ShowEffects = False

        'Assign Initial font to FontDialog
        FontDialog.Font = InitFont

        If FontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fName = FontDialog.Font.Name
            fSize = FontDialog.Font.Size
            fBold = FontDialog.Font.Bold
            ' Both exit paths dispose the starting font and the dialog, because neither is wrapped
            ' in a Using block.
            InitFont.Dispose()
            FontDialog.Dispose()
            Return True
        End If

        InitFont.Dispose()
        FontDialog.Dispose()
        Return False

    End Function

#End Region

#Region "Toolbar events"


    Private Sub ToolStripMain_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ToolStripMain.MouseDown
    End Sub

    Private Sub AddOrRemoveButtonsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddOrRemoveButtonsToolStripMenuItem.Click

        RaiseEvent AddOrRemoveButtonsClicked()

    End Sub



#End Region

#Region "Layout customization"

    ''' <summary>
    ''' The Name of every toolbar item is saved in its current order, including hidden items and
    ''' separators. Visibility is not stored, only order and membership.
    ''' </summary>
    Public Sub SaveLayout()

        Dim itemNames As New System.Collections.Specialized.StringCollection

        Try
            ' When the setting is Nothing, ToString throws and the exception is caught. Either
            ' way, the setting is replaced by a new collection below.
            If My.Settings.ToolbarItems.ToString = String.Empty Then
                My.Settings.ToolbarItems.Clear()
            End If
        Catch ex As Exception
            'Don't care, this setting does not exist yet
        End Try

        For n = 0 To ToolStripMain.Items.Count - 1
            itemNames.Add(ToolStripMain.Items(n).Name)
        Next

        My.Settings.ToolbarItems = itemNames
        ' The new collection replaces the old setting wholesale, and Save writes it to disk at
        ' once.
        My.Settings.Save()

    End Sub

    Public Sub LoadLayout()

        ' With no saved names (Nothing or an empty list) the toolbar keeps its items.
        If My.Settings.ToolbarItems IsNot Nothing AndAlso My.Settings.ToolbarItems.Count > 0 Then

            ' Dictionary.Add throws ArgumentException when two toolbar items share a Name,
            ' including two with empty names, so every item must have a distinct name.
            Dim itemsByName As New Dictionary(Of String, ToolStripItem)

            For Each itm As ToolStripItem In ToolStripMain.Items
                itemsByName.Add(itm.Name, itm)
            Next
            ' Only items whose names are in the saved list return to the toolbar. For example,
            ' with FileNew, FileOpen and Find on the toolbar and a saved list of Find then
            ' FileNew, the toolbar becomes Find, FileNew, and FileOpen is left out. DefaultLayout
            ' can bring it back through its field.
            ToolStripMain.Items.Clear()

            For Each itemName As String In My.Settings.ToolbarItems

                ' A saved name that no toolbar item has any more is skipped.
                If itemName <> String.Empty AndAlso itemsByName.ContainsKey(itemName) Then
                    ToolStripMain.Items.Add(itemsByName(itemName))

                End If
            Next

        End If

    End Sub

    ' Reset
    Public Sub DefaultLayout()
        ' The item fields are listed directly, so items dropped by LoadLayout are restored.
        ' SaveLayout runs before the visibility loop, which is harmless because visibility is not
        ' saved.
        ToolStripMain.Items.Clear()
        With ToolStripMain.Items
            .AddRange({FileNew, FileOpen, FileSave, FileSaveAs, FileSaveAll, FileLinkVideo, FileClean, FileBackups, _
                       ToolStripSeparator1, FileImport, FileExport, ToolStripSeparator5, _
                       Find, GoToSubtitle, QuickView, ToolStripSeparator4, ProfileButton, ToolStripSeparator6, Notebook, Converter, _
                       Proof, CheckPunctuation, Checks, ToolStripSeparator2, _
                       videoconverter, DisplaySettings, Waveform, ToolStripSeparator13, syncvideotosubs, ToolStripSeparator3, Options, Update})
        End With

        SaveLayout()

        For Each itm As ToolStripItem In ToolStripMain.Items
            itm.Visible = True
            ' The right alignment applies only to an item named exactly "Update".
            If itm.Name = "Update" Then
                itm.Alignment = ToolStripItemAlignment.Right
            End If
        Next
    End Sub

    Private Sub DefaultLayoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultLayoutToolStripMenuItem.Click
        DefaultLayout()
        ' The toolbar is reset before the host is told, so host handlers see the default layout.
        RaiseEvent DefaultLayoutButtonClicked()
    End Sub

    Private Sub FileClean_MouseDown(sender As Object, e As MouseEventArgs) Handles FileClean.MouseDown

        ' A click right of ButtonBounds lands on the split button's arrow; e.X and ButtonBounds are
        ' in the item's coordinates under .NET and in the toolbar's under Mono, so Right serves
        ' both. The menu opens at the button's bottom left, one pixel up so it overlaps the button
        ' edge.
        If (e.X > FileClean.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(FileClean.Bounds.X, FileClean.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            ' For example, with the button at toolbar point (100, 2), a toolbar origin at screen
            ' point (500, 300) and a ButtonBounds height of 22, the menu opens at (600, 323).
            cmClean.Show(screenLocation.X, screenLocation.Y + FileClean.ButtonBounds.Height - 1)

        End If

    End Sub

    Private Sub FileBackups_MouseDown(sender As Object, e As MouseEventArgs) Handles FileBackups.MouseDown
        ' Uses the same arrow test and placement as FileClean_MouseDown, and opens cmBackups.
        If (e.X > FileBackups.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(FileBackups.Bounds.X, FileBackups.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmBackups.Show(screenLocation.X, screenLocation.Y + FileBackups.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub FileImport_MouseDown(sender As Object, e As MouseEventArgs) Handles FileImport.MouseDown
        If (e.X > FileImport.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(FileImport.Bounds.X, FileImport.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmImport.Show(screenLocation.X, screenLocation.Y + FileImport.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub FileExport_MouseDown(sender As Object, e As MouseEventArgs) Handles FileExport.MouseDown
        If (e.X > FileExport.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(FileExport.Bounds.X, FileExport.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmExport.Show(screenLocation.X, screenLocation.Y + FileExport.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub ProfileButton_MouseDown(sender As Object, e As MouseEventArgs) Handles ProfileButton.MouseDown
        If (e.X > ProfileButton.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(ProfileButton.Bounds.X, ProfileButton.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmProfile.Show(screenLocation.X, screenLocation.Y + ProfileButton.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub Checks_MouseDown(sender As Object, e As MouseEventArgs) Handles Checks.MouseDown
        If (e.X > Checks.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(Checks.Bounds.X, Checks.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmChecks.Show(screenLocation.X, screenLocation.Y + Checks.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub CheckPunctuation_MouseDown(sender As Object, e As MouseEventArgs) Handles CheckPunctuation.MouseDown
        If (e.X > CheckPunctuation.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(CheckPunctuation.Bounds.X, CheckPunctuation.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmPunctuation.Show(screenLocation.X, screenLocation.Y + CheckPunctuation.ButtonBounds.Height - 1)

        End If
    End Sub
    Private Sub DisplaySettings_MouseDown(sender As Object, e As MouseEventArgs) Handles DisplaySettings.MouseDown
        If (e.X > DisplaySettings.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(DisplaySettings.Bounds.X, DisplaySettings.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmDisplay.Show(screenLocation.X, screenLocation.Y + DisplaySettings.ButtonBounds.Height - 1)

        End If
    End Sub

    Private Sub FileOpen_MouseDown(sender As Object, e As MouseEventArgs) Handles FileOpen.MouseDown
        If (e.X > FileOpen.ButtonBounds.Right) Then
            Dim controlPosition As New Drawing.Point(FileOpen.Bounds.X, FileOpen.Bounds.Y)
            Dim screenLocation As Drawing.Point = ToolStripMain.PointToScreen(controlPosition)

            cmFiles.Show(screenLocation.X, screenLocation.Y + FileOpen.ButtonBounds.Height - 1)

        End If
    End Sub

    Public Function CheckForUpdates(currentMinorVersion As Integer, currentRevisionNumber As Integer) As Boolean

        ' The Update button's Enabled state is the result of the check, so any failure during
        ' download or parsing disables it. The same value is returned to the caller.
        Update.Enabled = GetWebVersionFile(currentMinorVersion, currentRevisionNumber)

        If (Update.Enabled = True) Then
            Update.ToolTipText = "Updates are available. Click to download"
        Else
            Update.ToolTipText = "No updates are currently available"
        End If

        Return Update.Enabled

    End Function

    ''' <summary>
    ''' Downloads the file at My.Settings.UpdateVersionUrl into memory, writes it to version.txt in
    ''' the temp folder, and reads it back as two integers. Connection, read and write failures each
    ''' show a message box and return False. A parse failure returns False without a message.
    ''' </summary>
    Private Function GetWebVersionFile(currentMinorVersion As Integer, currentRevisionNumber As Integer) As Boolean

        Dim bytesRead, bytesToRead As Integer
        Dim contentLength As Long
        Dim versionUrl, tempFile As String
        Dim buffer() As Byte
        Dim webMinorVersion As Integer = 0
        Dim webRevisionNumber As Integer = 0

        versionUrl = My.Settings.UpdateVersionUrl
        ' This sets TLS 1.2 as the only protocol for the whole process, which affects every later
        ' connection made through ServicePointManager.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Dim responseStream As System.IO.Stream
        Try
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(versionUrl), System.Net.HttpWebRequest)
            Dim response As System.Net.HttpWebResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            responseStream = response.GetResponseStream()
            contentLength = response.ContentLength
        Catch ex As Exception
            MsgBox("Cannot connect to server", MsgBoxStyle.Critical, ex.Message)
            Return False
        End Try

        ' VB array bounds are inclusive, so this holds ContentLength + 1 bytes. The read loop
        ' therefore ends when Read returns 0, not when the count reaches zero. If the server sends
        ' no length, ContentLength is -1 and up to 8192 bytes are read.
        buffer = New Byte(If(contentLength < 0, 8191, CInt(contentLength))) {}
        ' For example, a ContentLength of 10 gives an 11-byte buffer. Read then returns 10 bytes
        ' and after that 0, so the loop ends with bytesRead at 10. When the length is unknown,
        ' anything past 8192 bytes is not read.
        bytesToRead = buffer.Length
        bytesRead = 0

        Try
            Do While bytesToRead > 0
                Dim n As Integer = responseStream.Read(buffer, bytesRead, bytesToRead)
                If n = 0 Then Exit Do
                bytesRead += n
                bytesToRead -= n
                ' DoEvents keeps the host UI responsive between reads, which also lets other event
                ' handlers run in the middle of the download.
                Application.DoEvents()
            Loop
        Catch ex As Exception
            responseStream.Close()
            MsgBox("Cannot read from server: " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

        Dim fileStream As System.IO.FileStream = Nothing
        Try
            ' The temp file name is fixed, and FileMode.Create overwrites it on each check. Only
            ' the bytes actually read are written.
            tempFile = System.IO.Path.GetTempPath() & "\version.txt"
            fileStream = New System.IO.FileStream(tempFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            fileStream.Write(buffer, 0, bytesRead)
            responseStream.Close()
            fileStream.Close()
        Catch ex As Exception
            responseStream.Close()
            If fileStream IsNot Nothing Then fileStream.Close()
            MsgBox("Cannot save temporary version file to disk: " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

        Try
            Using reader As New System.IO.StreamReader(tempFile)
                ' The first line holds the minor version and the second the revision. A line that
                ' is not a number fails the check.
                webMinorVersion = CInt(reader.ReadLine())
                webRevisionNumber = CInt(reader.ReadLine())
            End Using
        Catch ex As Exception
            Return False
        End Try

        ' For example, with a current version of 5.3, a web version of 6.0 passes the first test
        ' and 5.4 passes the second. A web version of 4.9 fails because its minor version is
        ' lower, even though its revision is higher.
        If (webMinorVersion > currentMinorVersion) Or (webRevisionNumber > currentRevisionNumber AndAlso webMinorVersion >= currentMinorVersion) Then
            Return True
        End If

        Return False

    End Function

#End Region

End Class
