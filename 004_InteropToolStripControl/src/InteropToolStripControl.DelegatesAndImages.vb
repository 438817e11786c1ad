' Declares the handler signatures used by the toolstrip control's events, downloads a change log
' over HTTP, and swaps the toolbar's icon set. GetWebChangesFile runs three guarded stages in
' order: connect, buffer the body in memory, and write it to a temp file. It then reads that file
' back, so the text it returns is whatever was saved to disk. SwitchImages reassigns the button
' images from My.Resources and reads m_backUpsEnabled to pick the backup icon. The click handlers
' turn menu clicks into the control's own events.
Imports System.IO
Imports System.Net
Imports System.Windows.Forms

Partial Public Class InteropToolStripControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The parameterless signatures carry no data. The drop-down variants take a string argument,
    ''' the open variant also takes an Integer index, and the scaling variant takes a percentage.
    ''' </summary>
    Public Delegate Sub AddOrRemoveButtonsClickedEventHandler()
    Public Delegate Sub AspectButtonClickedEventHandler()
    Public Delegate Sub AspectDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub BackupButtonClickedEventHandler()
    Public Delegate Sub BackupDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub ButtonClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub CheckPunctuationButtonClickedEventHandler()
    Public Delegate Sub ChecksButtonClickedEventHandler()
    Public Delegate Sub ChecksDropDownClickedEventHandler()
    Public Delegate Sub ClickEventHandler()
    Public Delegate Sub DblClickEventHandler()
    Public Delegate Sub DefaultLayoutButtonClickedEventHandler()
    Public Delegate Sub DisplaySettingsClickedEventHandler()
    Public Delegate Sub DisplaySettingsDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub ExportButtonClickedEventHandler()
    Public Delegate Sub ExportDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub FileCleanClickedEventHandler()
    Public Delegate Sub FileCleanSettingsClickedEventHandler()
    Public Delegate Sub ImportButtonClickedEventHandler()
    Public Delegate Sub ImportDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub MediaPreferencesClickedEventHandler()
    Public Delegate Sub OpenButtonClickedEventHandler()
    Public Delegate Sub OpenDropDownClickedEventHandler(ByVal ButtonName As String, ByVal index As Integer)
    Public Delegate Sub OptionsClickedEventHandler()
    Public Delegate Sub ProfileDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub PunctuationSettingsClickedEventHandler()
    Public Delegate Sub TargetVideoFormatDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub UpdateButtonClickedEventHandler()
    Public Delegate Sub UpdateChangesButtonClickedEventHandler()
    Public Delegate Sub VideoFormatDropDownClickedEventHandler(ByVal ItemText As String)
    Public Delegate Sub VideoScalingChangedEventHandler(ByVal newScale As Integer)

    ''' <summary>
    ''' Downloads the change log, stores it as changes.txt in the temp folder, and returns its text.
    ''' A failed connection, read or save shows a message box and returns an empty string.
    ''' </summary>
    Public Function GetWebChangesFile() As String
        ' The address is read from application settings, so pointing at another source needs no
        ' change to this method.
        Dim url As String = My.Settings.UpdateChangesUrl

        Dim readTotal As Integer
        Dim toRead As Integer
        Dim read As Integer

        ' Declared outside the first Try so the later stages can read from and close the same
        ' response stream.
        Dim changesStream As Stream

        Try

            ' A malformed URL, a name lookup failure or an HTTP error status raised by GetResponse
            ' all land in the Catch below, which uses the exception message as the box's title.
            Dim changesRequest As HttpWebRequest = HttpWebRequest.Create(url)
            Dim changesResponse As HttpWebResponse = changesRequest.GetResponse()
            changesStream = changesResponse.GetResponseStream()
        Catch ex As Exception
            MsgBox("Cannot connect to server", MsgBoxStyle.Critical, ex.Message)
            Return ""
        End Try

        ' An upper bound of 8191 gives an 8192-byte buffer, so each Read returns at most that many
        ' bytes.
        Dim chunk(8191) As Byte
        Dim changesBytes As Byte()
        toRead = chunk.Length
        readTotal = 0

        Try
            Using received As New MemoryStream()
                While True
                    ' Read returns 0 only at end of stream, and short reads are normal. A
                    ' 20000-byte body takes at least three passes, for example 8192, then 8192,
                    ' then 3616, before the final 0 ends the loop.
                    read = changesStream.Read(chunk, 0, toRead)
                    If read = 0 Then Exit While
                    received.Write(chunk, 0, read)
                    readTotal += read
                    ' Processes pending window messages between chunks so the form keeps
                    ' repainting while this synchronous download blocks the calling thread.
                    Application.DoEvents()
                End While
                changesBytes = received.ToArray()
            End Using
        Catch ex As Exception
            ' The Using block has already disposed the memory buffer, so only the network stream
            ' still needs closing.
            changesStream.Close()
            MsgBox("Cannot read from server: " & ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try


        Dim tempFile As String
        Dim toStream As FileStream

        Try
            ' FileMode.Create overwrites a changes.txt left by an earlier call instead of failing.
            tempFile = Path.GetTempPath & "\changes.txt"
            toStream = New FileStream(tempFile, FileMode.Create, FileAccess.Write)
            ' readTotal always equals changesBytes.Length, because every byte counted was also
            ' written to the MemoryStream.
            toStream.Write(changesBytes, 0, readTotal)
            changesStream.Close()
            toStream.Close()
        Catch ex As Exception
            changesStream.Close()
            ' toStream is still Nothing when the FileStream constructor itself threw, for example
            ' on a locked file, so it is closed only if it was opened.
            If toStream IsNot Nothing Then toStream.Close()
            MsgBox("Cannot save temporary version file to disk: " & ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try

        Dim changes = ""
        ' The text is decoded by StreamReader from the saved file rather than from changesBytes.
        ' StreamReader honours a byte-order mark and otherwise assumes UTF-8.
        Using sr As New System.IO.StreamReader(tempFile)
            changes = sr.ReadToEnd()
        End Using

        Return changes


    End Function

    ''' <summary>
    ''' Records the chosen style in m_modernIcons, then assigns the *_new resources when modern is
    ''' True and the *_10 resources otherwise. videoconverter, Options and Update receive the same
    ''' image in both branches.
    ''' </summary>
    Sub SwitchImages(ByVal modern As Boolean)
        m_modernIcons = modern

        If modern Then
            FileNew.Image = My.Resources.filenew_new
            FileOpen.Image = My.Resources.fileopen_new
            FileSave.Image = My.Resources.save_new
            FileSaveAs.Image = My.Resources.saveas_new
            FileSaveAll.Image = My.Resources.saveall_new
            FileClean.Image = My.Resources.fileclean_new

            ' The backup button's icon reflects m_backUpsEnabled as it is at the moment of this
            ' call, so changing the flag later does not update the icon through this method.
            If m_backUpsEnabled Then
                FileBackups.Image = My.Resources.backups_on_new
            Else
                FileBackups.Image = My.Resources.backups_off_new
            End If

            FileImport.Image = My.Resources.import_new
            FileExport.Image = My.Resources.export_new
            Find.Image = My.Resources.find_new
            GoToSubtitle.Image = My.Resources._goto_new
            QuickView.Image = My.Resources.quickview_new
            Notebook.Image = My.Resources.noteboook_new
            Converter.Image = My.Resources.measure_new
            Proof.Image = My.Resources.spell_new
            CheckPunctuation.Image = My.Resources.punctuation_new
            Checks.Image = My.Resources.checks_new
            videoconverter.Image = My.Resources.converter_new
            DisplaySettings.Image = My.Resources.displaysettings_new
            Waveform.Image = My.Resources.waveform_new
            ' This branch uses SyncArrow, while the classic branch uses sync_new.
            syncvideotosubs.Image = My.Resources.SyncArrow
            Options.Image = My.Resources.settings
            Update.Image = My.Resources.info_10
        Else
            FileNew.Image = My.Resources.filenew_10
            FileOpen.Image = My.Resources.fileopen_10
            FileSave.Image = My.Resources.save_10
            FileSaveAs.Image = My.Resources.saveas_10
            FileSaveAll.Image = My.Resources.saveall_10
            FileClean.Image = My.Resources.fileclean_10

            If m_backUpsEnabled Then
                FileBackups.Image = My.Resources.backuparrow_on_10
            Else
                FileBackups.Image = My.Resources.backuparrow_off_10
            End If

            FileImport.Image = My.Resources.import_10
            FileExport.Image = My.Resources.export_10
            Find.Image = My.Resources.find_10
            GoToSubtitle.Image = My.Resources._goto_10
            QuickView.Image = My.Resources.qv_10
            Notebook.Image = My.Resources.notebook_10
            Converter.Image = My.Resources.measure_10
            Proof.Image = My.Resources.spell_10
            CheckPunctuation.Image = My.Resources.punctuation_10
            Checks.Image = My.Resources.checks_10
            videoconverter.Image = My.Resources.converter_new
            DisplaySettings.Image = My.Resources.letterbox_10
            Waveform.Image = My.Resources.waveform_10
            syncvideotosubs.Image = My.Resources.sync_new
            Options.Image = My.Resources.settings
            Update.Image = My.Resources.info_10
        End If

    End Sub

    ''' <summary>
    ''' Each scaling item raises VideoScalingChanged with its percentage: 100, 125, 150 or 200.
    ''' These subs have no Handles clause, so they run only when attached with AddHandler.
    ''' </summary>
    Private Sub VideoScaling100_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent VideoScalingChanged(100)
    End Sub

    Private Sub VideoScaling125_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent VideoScalingChanged(125)
    End Sub

    Private Sub VideoScaling150_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent VideoScalingChanged(150)
    End Sub

    Private Sub VideoScaling200_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent VideoScalingChanged(200)
    End Sub

    ''' <summary>
    ''' Handles ButtonClick, which fires for the main part of a split button and not for its
    ''' drop-down items.
    ''' </summary>
    Private Sub Options_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Options.ButtonClick
        RaiseEvent OptionsClicked()
    End Sub

    ''' <summary>
    ''' Forwards the menu item's click as MediaPreferencesClicked, without passing sender or
    ''' arguments.
    ''' </summary>
    Private Sub MediaPreferencesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MediaPreferencesToolStripMenuItem.Click
        RaiseEvent MediaPreferencesClicked()
    End Sub

End Class
