''' <summary>
''' Loads the Spot profile data file through clsProfile and shows it in two list views. When the
''' form is first shown, lvProfiles gets one row per profile, and profiles whose display-settings
''' link points to a missing file are flagged in Firebrick. Selecting a profile rebuilds
''' lvCurrentProfile as name/value rows sorted into named groups. The form-level fields carry state
''' between handlers: profiles holds the loaded data, and lastSettingSelectedIndex keeps the
''' highlighted setting row across profile switches. OpenDataFile must succeed before any selection
''' handler runs, because those handlers index profiles.Profiles directly.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shared by every handler. Its Profiles collection is Nothing until OpenProfileDataFile finds
    ''' and reads the data file, and OpenDataFile uses that Nothing as its only signal of failure.
    ''' </summary>
    Public profiles As New clsProfile
    ''' <summary>
    ''' Row index in lvCurrentProfile, written by lvCurrentProfile_SelectedIndexChanged and
    ''' reapplied after each rebuild. Every profile produces the same rows in the same order, so
    ''' index 5 always lands on the same setting, for example "EBU display standard".
    ''' </summary>
    Private lastSettingSelectedIndex As Integer = 0

    ''' <summary>
    ''' Fills lvProfiles from the data file. If the file cannot be found, the user may browse for
    ''' it: the chosen folder becomes RoamingAppPath and the method calls itself again. This repeats
    ''' until the file loads or the user declines or cancels.
    ''' </summary>
    Private Sub OpenDataFile()

        ' The outcome is judged only by whether Profiles is Nothing afterwards, not by a return
        ' value.
        profiles.OpenProfileDataFile()

        If profiles.Profiles Is Nothing Then
            If MsgBox("Cannot find the Spot profile data file. Click Yes to search for it yourself.", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim findDat As New OpenFileDialog
                findDat.FileName = "profiles.dat"

                If findDat.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Only the folder of the chosen file is kept, with a trailing backslash added.
                    ' Picking C:\Data\profiles.dat sets "C:\Data\", and the nested call then loads
                    ' whatever data file OpenProfileDataFile expects in that folder, even if the
                    ' user picked a file with another name.
                    profiles.RoamingAppPath = IO.Path.GetDirectoryName(findDat.FileName) & "\"
                    findDat.Dispose()
                    ' The nested call does all the list filling, and Exit Sub stops this call from
                    ' disposing the dialog a second time.
                    OpenDataFile()
                    Exit Sub
                End If
                findDat.Dispose()
            End If
            ' Reached when the user declines or cancels. Both lists stay empty and no profile is
            ' selected.
            Exit Sub
        End If

        ' Counts the profiles whose linked display-settings file is enabled but does not exist.
        ' The total goes into the summary label.
        Dim issues As Integer = 0
        ' Suspends repainting while the rows are added, and EndUpdate below redraws once.
        lvProfiles.BeginUpdate()
        For Each p As clsProfile.oldProfile In profiles.Profiles
            ' Trim removes leading and trailing spaces, so the padded names stored in the data
            ' show cleanly.
            Dim newItem As New ListViewItem(Trim(p.profileName))
            newItem.ForeColor = Color.Black

            ' The file is only checked when linking is switched on, so a stale filename on an
            ' unlinked profile is never counted as an issue.
            If p.LinkProfileToDisplay Then
                If Not IO.File.Exists(Trim(p.LinkProfileToDisplayFilename)) Then
                    newItem.ForeColor = Color.Firebrick
                    issues += 1
                End If
            End If

            lvProfiles.Items.Add(newItem)
        Next
        ' Selecting the first row raises ItemSelectionChanged, which builds the detail list for
        ' profile 0. Items(0) requires at least one profile in the data.
        lvProfiles.Items(0).Selected = True
        lvProfiles.EndUpdate()
        ' The count and the singular or plural wording are joined into one string. With 12
        ' profiles and 1 issue the label reads "12 profiles, 1 issue found"; with 0 issues it
        ' reads "12 profiles, 0 issues found".
        LabelInfo.Text = CStr(profiles.Profiles.Count) & " profiles, " & issues.ToString & IIf(issues = 1, " issue ", " issues ") & "found"

    End Sub

    ''' <summary>
    ''' Rebuilds the settings grid for the selected profile. The event fires for each item whose
    ''' selection state changes, so one click on another profile can rebuild the grid more than
    ''' once; the last rebuild reflects the current selection.
    ''' </summary>
    Private Sub lvProfiles_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvProfiles.ItemSelectionChanged

        ' One array is reused for every row. Each ListViewItem takes its subitem texts when
        ' constructed, so later assignments to row do not alter rows already added.
        Dim row(1) As String
        Dim newItem As ListViewItem
        Dim selProfile As Integer

        ' When nothing is selected, as during a deselect notification, selProfile stays 0 and
        ' profile 0 is shown.
        If lvProfiles.SelectedIndices.Count > 0 Then selProfile = lvProfiles.SelectedIndices(0)

        Dim idx As Integer

        ' Overrides the value above with the last selected index found, so with several rows
        ' selected the highest index wins.
        For idx = 0 To lvProfiles.Items.Count - 1
            If lvProfiles.Items(idx).Selected = True Then
                selProfile = idx
            End If
        Next

        lvCurrentProfile.BeginUpdate()
        ' The old rows are cleared first. Clearing does not change lastSettingSelectedIndex,
        ' because the selection handler keeps the old value when it finds no selected row.
        lvCurrentProfile.Items.Clear()

        ' Each block below fills label and value, then adds the item both to Items and to a named
        ' group. The group keys must match groups defined on lvCurrentProfile, and rows appear
        ' within a group in the order they are added here.
        With profiles.Profiles.Item(selProfile)

            row(0) = "Font name"
            row(1) = .EditFontName
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Editor").Items.Add(newItem)

            row(0) = "Default duration"
            row(1) = CStr(.DefaultDuration)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Default interval"
            row(1) = CStr(.DefaultInterval)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "EBU 23 zero-based"
            ' This field is treated as an integer flag, so any non-zero value shows as "True". For
            ' example, 2 becomes "True" and 0 becomes "False".
            row(1) = CStr(.EBUForce23ZeroBased <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU block markers"
            row(1) = CStr(.EBUBlockMarkers)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU display standard"
            ' A value outside 0 to 2 matches no case, so row(1) keeps the text left over from the
            ' "EBU block markers" row.
            Select Case .EBUDisplayStandard
                Case 0 : row(1) = "Open subtitling"
                Case 1 : row(1) = "Teletext Level-1"
                Case 2 : row(1) = "Teletext Level-2"
            End Select
    
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU double end line"
            row(1) = CStr(.EBUDoubleEndLine)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU double height"
            row(1) = CStr(.EBUDoubleHeight)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU force 23"
            row(1) = CStr(.EBUForce23 <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU no italics"
            row(1) = CStr(.EBUNoItalics <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "EBU save em-dash as hyphen"
            row(1) = CStr(.EBUSaveEmDashesAsHyphens <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)


            row(0) = "EBU Screen"
            row(1) = CStr(.EBUScreen)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "Enable CC checks"
            row(1) = CStr(.EnableCCChecks)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Other").Items.Add(newItem)

            row(0) = "Font size"
            row(1) = CStr(.EditFontSize)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Editor").Items.Add(newItem)

            ' The "Duration", "Empty subtitles", "Interval", "Raised subtitles" and "Too many
            ' rows" labels appear in both the Force and Ignore groups. Only the group heading
            ' tells the two sets apart.
            row(0) = "Duration"
            row(1) = CStr(.ForceDuration)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Force").Items.Add(newItem)

            row(0) = "Empty subtitles"
            row(1) = CStr(.ForceEmptySubtitles)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Force").Items.Add(newItem)

            row(0) = "Interval"
            row(1) = CStr(.ForceInterval)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Force").Items.Add(newItem)

            row(0) = "Raised subtitles"
            row(1) = CStr(.ForceRaisedSubtitles)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Force").Items.Add(newItem)

            row(0) = "Too many rows"
            row(1) = CStr(.ForceTooManyRows)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Force").Items.Add(newItem)

            row(0) = "Duration"
            row(1) = CStr(.IgnoreDuration)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Empty subtitles"
            row(1) = CStr(.IgnoreEmptySubtitles)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Fits on one line"
            row(1) = CStr(.IgnoreFitOneLine)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Interval"
            row(1) = CStr(.IgnoreInterval)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Raised subtitles"
            row(1) = CStr(.IgnoreRaisedSubtitles)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Too many rows"
            row(1) = CStr(.IgnoreTooManyRows)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Ignore").Items.Add(newItem)

            row(0) = "Invalid interval"
            row(1) = CStr(.InvalidIntervalThreshold)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Last shot cut offset"
            row(1) = CStr(.LastShotCutOffset)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)


            row(0) = "Line width"
            row(1) = CStr(.EditLineWidth)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Editor").Items.Add(newItem)

            ' Set once here and read by both link rows below, so the flag row and the filename row
            ' are always highlighted together.
            Dim issue As Boolean = False

            row(0) = "Link profile to display settings"
            row(1) = CStr(.LinkProfileToDisplay)
            newItem = New ListViewItem(row)
            If .LinkProfileToDisplay Then
                ' The same existence test OpenDataFile uses to count issues, so a row flagged in
                ' lvProfiles shows the matching highlight here.
                If Not IO.File.Exists(Trim(.LinkProfileToDisplayFilename)) Then
                    issue = True
                    ' Without this, the item's own style overrides the subitem colours and the
                    ' Firebrick highlight would not show.
                    newItem.UseItemStyleForSubItems = False
                    newItem.SubItems(1).BackColor = Color.Firebrick
                    newItem.SubItems(1).ForeColor = Color.White

                End If
            End If
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Other").Items.Add(newItem)

            row(0) = "Linked display settings file"
            If issue Then
                ' The note is added only to the displayed text, and the path read from the profile
                ' is not changed.
                row(1) = Trim(.LinkProfileToDisplayFilename) & " (FILE NOT FOUND OR INVALID FILE NAME)"
            Else
                row(1) = Trim(.LinkProfileToDisplayFilename)
            End If
            newItem = New ListViewItem(row)
            If issue Then
                newItem.UseItemStyleForSubItems = False

                newItem.SubItems(1).BackColor = Color.Firebrick
                newItem.SubItems(1).ForeColor = Color.White
            End If

            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Other").Items.Add(newItem)

            row(0) = "Max chars per line include colour flags"
            ' Stored as an integer, so any non-zero value shows as "True", the same as the other
            ' <> 0 conversions.
            row(1) = CStr(.MaxCharsPerLineIncludeColorFlags <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Maximum characters per line"
            row(1) = CStr(.MaxCharsPerLine)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Maximum duration"
            row(1) = CStr(.MaximumDuration)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Maximum lines"
            row(1) = CStr(.MaxLinesPerSub)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Minimum duration"
            row(1) = CStr(.MinimumDuration)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)


            row(0) = "Next shot cut offset"
            row(1) = CStr(.NextShotCutOffset)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "PAC top row"
            row(1) = CStr(.PACTopRow)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("PACFiles").Items.Add(newItem)

            row(0) = "Correct two capitals"
            row(1) = CStr(.Punctuation.CorrectTwoInitialCapitals)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Delete first hyphen"
            row(1) = CStr(.Punctuation.DeleteFirstDualSpeakerHyphen)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Delete space after hyphen"
            row(1) = CStr(.Punctuation.DeleteSpaceAfterDualSpeakerDash)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Delete space before punctuation"
            row(1) = CStr(.Punctuation.DeleteSpaceBeforePunctuationMark)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Delete spaces"
            row(1) = CStr(.Punctuation.DeleteExtraSpaces)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Delete starting ellipsis"
            row(1) = CStr(.Punctuation.DeleteEllipsesAtStart)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)


            row(0) = "Dutch ellipses"
            row(1) = CStr(.Punctuation.AddDutchEllipsesAtEnd)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Ellipses three dots at end"
            row(1) = CStr(.Punctuation.EllipsesMustHaveThreeDotsAtEnd)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Ellipses two dots at start"
            row(1) = CStr(.Punctuation.EllipsesMustHaveTwoDotsAtStart)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Insert missing start ellipses"
            row(1) = CStr(.Punctuation.InsertMissingEllipsesAtStart)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Insert space after dash"
            row(1) = CStr(.Punctuation.InsertSpaceAfterDualSpeakerDash)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Insert space after punctuation"
            row(1) = CStr(.Punctuation.InsertSpaceAfterPunctuationMark)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Missing full stop"
            row(1) = CStr(.Punctuation.AddMissingFullStopsAtEnd)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)

            row(0) = "Replace end commas with ellipses"
            row(1) = CStr(.Punctuation.ReplaceCommasAtEndWithEllipses)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Punctuation").Items.Add(newItem)


            row(0) = "Reading speed include colours"
            ' These two reading-speed flags are also integers shown as True or False through the
            ' <> 0 test.
            row(1) = CStr(.ReadingSpeedIncludeColors <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Reading speed include spaces"
            row(1) = CStr(.ReadingSpeedIncludeSpaces <> 0)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Reading speed"
            row(1) = CStr(.ReadingSpeed)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("Params").Items.Add(newItem)

            row(0) = "Zero-based EBU"
            row(1) = CStr(.ZeroBasedEBU)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("EBUFiles").Items.Add(newItem)

            row(0) = "Zero-based PAC"
            row(1) = CStr(.ZeroBasedPAC)
            newItem = New ListViewItem(row)
            lvCurrentProfile.Items.Add(newItem)
            lvCurrentProfile.Groups("PACFiles").Items.Add(newItem)


        End With

        lvCurrentProfile.EndUpdate()
        ' Because the row count and order are the same for every profile, the saved index is
        ' always in range and selects the same setting again. Setting Selected also raises
        ' SelectedIndexChanged, which stores the same index back.
        lvCurrentProfile.Items(lastSettingSelectedIndex).Selected = True
        ' Scrolls the restored row into view, since a long grid may otherwise open at the top.
        lvCurrentProfile.EnsureVisible(lastSettingSelectedIndex)

    End Sub

    ''' <summary>
    ''' Shown fires after the form is first displayed, so any message box or file dialog from
    ''' OpenDataFile appears over a visible window.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        OpenDataFile()
    End Sub

    ''' <summary>
    ''' Records the first selected row. When no row is selected, as after Items.Clear during a
    ''' rebuild, the loop finds nothing and the previous index survives for the rebuild to restore.
    ''' </summary>
    Private Sub lvCurrentProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCurrentProfile.SelectedIndexChanged
        Dim idx As Integer
        For idx = 0 To lvCurrentProfile.Items.Count - 1
            If lvCurrentProfile.Items(idx).Selected = True Then
                lastSettingSelectedIndex = idx
                Exit For
            End If
        Next

    End Sub

    Private Sub lvCurrentProfile_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCurrentProfile.DoubleClick

    End Sub

    Private Sub lvCurrentProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCurrentProfile.Click

    End Sub
   
    Private Sub cmEdit_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The value comes from the grid text, not from the profile. Boolean settings were written
        ' with CStr, which gives the "True" and "False" strings matched below.
        Dim val As String = GetValueFromProfile()
        Select Case val
            Case "True"

            Case "False"
  
            Case Else

        End Select
    End Sub
 
    Private Sub lvCurrentProfile_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvCurrentProfile.MouseDown

    End Sub
  
    ''' <summary>
    ''' Returns the value column of the first selected settings row. If no row is selected, sel
    ''' stays 0 and the first row's value is returned.
    ''' </summary>
    Private Function GetValueFromProfile() As String
        Dim sel As Integer
        Dim idx As Integer
        For idx = 0 To lvCurrentProfile.Items.Count - 1
            If lvCurrentProfile.Items(idx).Selected = True Then
                sel = idx
                Exit For
            End If
        Next
        ' SubItems(1) is the value column. Every row is built from a two-element array, so that
        ' column always exists.
        Return lvCurrentProfile.Items(sel).SubItems(1).Text
    End Function
 
    Private Sub lvProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvProfiles.SelectedIndexChanged

    End Sub
End Class
