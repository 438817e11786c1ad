''' <summary>
''' The profiles of the VB6 host, read from its profiles.dat: one record of the user-defined type
''' oldProfile after another, as VB6 Put writes them (Random mode, record length Len(oldProfile)).
''' </summary>
Public Class clsProfile

    ''' <summary>Folder that holds profiles.dat, ending with a separator.</summary>
    Public RoamingAppPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName) & IO.Path.DirectorySeparatorChar

    ''' <summary>The profiles in file order, or Nothing when profiles.dat could not be read.</summary>
    Public Profiles As List(Of oldProfile)

    Public Structure Punctuation
        Public CorrectTwoInitialCapitals As Boolean
        Public DeleteFirstDualSpeakerHyphen As Boolean
        Public DeleteSpaceAfterDualSpeakerDash As Boolean
        Public DeleteSpaceBeforePunctuationMark As Boolean
        Public DeleteExtraSpaces As Boolean
        Public DeleteEllipsesAtStart As Boolean
        Public AddDutchEllipsesAtEnd As Boolean
        Public EllipsesMustHaveThreeDotsAtEnd As Boolean
        Public EllipsesMustHaveTwoDotsAtStart As Boolean
        Public InsertMissingEllipsesAtStart As Boolean
        Public InsertSpaceAfterDualSpeakerDash As Boolean
        Public InsertSpaceAfterPunctuationMark As Boolean
        Public AddMissingFullStopsAtEnd As Boolean
        Public ReplaceCommasAtEndWithEllipses As Boolean
    End Structure

    ''' <summary>One record of profiles.dat. Short is the VB6 Integer, Integer the VB6 Long.</summary>
    Public Structure oldProfile
        <VBFixedString(50)> Public profileName As String
        <VBFixedString(32)> Public EditFontName As String
        Public EditFontSize As Single
        Public EditLineWidth As Integer
        Public DefaultDuration As Integer
        Public DefaultInterval As Integer
        Public EBUForce23ZeroBased As Short
        Public EBUBlockMarkers As Boolean
        Public EBUDisplayStandard As Short
        Public EBUDoubleEndLine As Boolean
        Public EBUDoubleHeight As Boolean
        Public EBUForce23 As Short
        Public EBUNoItalics As Short
        Public EBUSaveEmDashesAsHyphens As Short
        Public EBUScreen As Boolean
        Public EnableCCChecks As Boolean
        Public ForceDuration As Boolean
        Public ForceEmptySubtitles As Boolean
        Public ForceInterval As Boolean
        Public ForceRaisedSubtitles As Boolean
        Public ForceTooManyRows As Boolean
        Public IgnoreDuration As Boolean
        Public IgnoreEmptySubtitles As Boolean
        Public IgnoreFitOneLine As Boolean
        Public IgnoreInterval As Boolean
        Public IgnoreRaisedSubtitles As Boolean
        Public IgnoreTooManyRows As Boolean
        Public InvalidIntervalThreshold As Integer
        Public LastShotCutOffset As Integer
        Public LinkProfileToDisplay As Boolean
        <VBFixedString(260)> Public LinkProfileToDisplayFilename As String
        Public MaxCharsPerLineIncludeColorFlags As Short
        Public MaxCharsPerLine As Integer
        Public MaximumDuration As Integer
        Public MaxLinesPerSub As Integer
        Public MinimumDuration As Integer
        Public NextShotCutOffset As Integer
        Public PACTopRow As Integer
        Public Punctuation As Punctuation
        Public ReadingSpeedIncludeColors As Short
        Public ReadingSpeedIncludeSpaces As Short
        Public ReadingSpeed As Single
        Public ZeroBasedEBU As Boolean
        Public ZeroBasedPAC As Boolean
    End Structure

    ''' <summary>Reads RoamingAppPath & "profiles.dat"; Profiles stays Nothing when it holds no record or cannot be read.</summary>
    Public Sub OpenProfileDataFile()
        Dim p As New oldProfile
        Dim fn As Integer = FreeFile()
        Try
            FileOpen(fn, RoamingAppPath & "profiles.dat", OpenMode.Random, OpenAccess.Read, OpenShare.Shared, Len(p))
            Dim list As New List(Of oldProfile)
            For rec As Integer = 1 To CInt(LOF(fn) \ Len(p))
                FileGet(fn, p, rec)
                list.Add(p)
            Next
            If list.Count > 0 Then Profiles = list
        Catch ex As Exception
        Finally
            FileClose(fn)
        End Try
    End Sub

End Class
