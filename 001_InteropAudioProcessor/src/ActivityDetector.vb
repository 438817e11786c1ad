''' <summary>
''' Turns a loudness envelope into subtitle blocks; every time, gap and duration is a count of
''' envelope frames.
''' </summary>
Public Class ActivityDetector
    Private speechGap As Integer
    Private thresholdLevel As Integer
    Private minDuration As Integer
    Private maxDuration As Integer
    Private minInterval As Integer
    Private invalidThreshold As Integer
    Dim signalEnvelope() As Integer
    Dim subtitles As New List(Of Subtitle)


    Public Sub New(ByVal minDuration As Integer, ByVal maxDuration As Integer, ByVal minInterval As Integer, ByVal speechGap As Integer, ByVal volumeThreshold As Integer, ByVal invalidThreshold As Integer)
        Me.minDuration = minDuration
        Me.maxDuration = maxDuration
        Me.minInterval = minInterval
        Me.speechGap = speechGap
        Me.thresholdLevel = volumeThreshold
        Me.invalidThreshold = invalidThreshold
    End Sub

    ''' <param name="audioData">Specifies the envelope of a signal.</param>
    ''' <returns>Returns a list of subtitles.</returns>
    Public Function process(ByVal audioData() As Integer) As List(Of Subtitle)
        ' blockEnd starts at 0, so the first onset's silence is measured from frame 0.
        Dim blockStart, segmentStart, blockEnd, currentBlockEnd, nextBlockStart As Integer

        'STEP 1: find blocks of sound.
        '  Algorithm:
        '  - find first loudness above thresholdLevel
        '  - check if this block of sound is of minimally expected duration
        '     - find end of current block of sound, search no longer than minDuration
        '     - find the start of the next block of sound at a distance of minDuration
        '     - if the distance between the two blocks of sound (current and next) is <= separator distance
        '         this block is not a valid speech block, check for the next one
        '     - otherwise check the next block for atleast minDuration
        '  - find the duration of the speech segment that we encounter
        '     - find the end of the speech segment by checking frames upto maxDuration
        '     - check to see which one has a lower value of threshold and is Not within the gap of SpeechGap of this speech segment
        '     - use the lower threshold block as the end of Speech Segment if any
        '     - otherwise there are new Speech segments in the next frames, continue in the same fashion
        '       for {at current position of audio stream} - {current position of audio stream + maxDuration}
        '  - find the start and end of a current speech Segment
        '  - Add a new activity to the track with this info

        'STEP 2: check the gap between every two activities.
        'If the gap between two blocks < minInterval the end of the first block will be changed
        'if the gap is smaller than the minInterval defined by user
        'So it should be controlled if the minInterval is or not larger
        'than invalidThreshold defined by user. If the
        'minInterval is larger than the invalidThreshold is
        'posiible that some junctions of in and out time are not
        'to be made because  this gap is very small and cant accepted as a valid interval.

        'STEP 3: check if the block is shorter then minimum duration.


        'STEP 1: find blocks of sound.
        For blockStart = 0 To audioData.Length - 1
            ' The final frame never opens a block.
            If (blockStart < audioData.Length - 1) Then


                If (audioData(blockStart) > thresholdLevel) Then

                    'Handles repeatedly occurring false speech
                    'break, each inter-word break (silence) shorter than speechGap is no break.

                    If ((blockStart - blockEnd > speechGap) AndAlso blockStart - blockEnd < minDuration) Then
                        ' Returns -1 when no two consecutive quiet frames are found or the window
                        ' would pass the array end.
                        currentBlockEnd = EndOfCurrentBlock(audioData, blockStart, minDuration)
                        nextBlockStart = If(currentBlockEnd = -1, -1, StartOfNextBlock(audioData, currentBlockEnd, minDuration))
                        ' A following block within speechGap of this end marks the onset as a
                        ' false start; the For loop retries from the next frame. Without an end or
                        ' a following block the onset stands.
                        If (nextBlockStart <> -1 AndAlso (nextBlockStart - currentBlockEnd) <= speechGap) Then
                            Continue For
                        End If
                    End If

                    'we pass the above condition...

                    'new block started at this point
                    'now find when this block ends
                    segmentStart = blockStart
                    ' This advances the For variable itself, so the outer scan resumes after the
                    ' block just found.
                    While blockStart < audioData.Length - 1

                        ' Caps a block at maxDuration + 1 frames, e.g. start 100 and maxDuration
                        ' 50 ends it at 151.
                        If ((blockStart - segmentStart > maxDuration)) Then
                            Exit While
                        End If

                        ' A quiet frame ends the block only after minDuration, and only if none of
                        ' the next speechGap frames is above thresholdLevel.
                        If ((audioData(blockStart) <= thresholdLevel) And (blockStart - segmentStart > minDuration)) AndAlso Not NextFramesAreNotBlank(audioData, blockStart, speechGap) Then
                            Exit While
                        End If

                        blockStart = blockStart + 1
                    End While

                    ' blockEnd is the first accepted quiet frame, the cap, or the last array
                    ' index.
                    blockEnd = blockStart
                    AddSubtitle(segmentStart, blockEnd)

                End If
            End If
        Next

        For i As Integer = 0 To subtitles.Count - 1
            ' The last block has no successor and is never adjusted here.
            If (i < subtitles.Count - 1) Then
                If ((subtitles(i + 1).inTime - subtitles(i).outTime < minInterval) Or
                    (subtitles(i + 1).inTime - subtitles(i).outTime < invalidThreshold)) Then
                    ' E.g. next inTime 203 and minInterval 5 set outTime to 198.
                    subtitles(i).outTime = subtitles(i + 1).inTime - minInterval
                End If
                If ((subtitles(i).outTime - subtitles(i).inTime < minDuration)) Then
                    ' Stretched to minDuration only while it still ends before the next block
                    ' starts.
                    If (subtitles(i).inTime + minDuration < subtitles(i + 1).inTime) Then
                        subtitles(i).outTime = subtitles(i).inTime + minDuration
                    End If
                    If (subtitles(i + 1).inTime - subtitles(i).outTime < invalidThreshold) Then
                        If ((subtitles(i + 1).inTime - minInterval - subtitles(i).outTime >= minDuration)) Then
                            subtitles(i).outTime = subtitles(i + 1).inTime - minInterval
                        End If
                    ElseIf (subtitles(i + 1).inTime <= subtitles(i).outTime) Then
                        subtitles(i).outTime = subtitles(i + 1).inTime - minInterval
                    End If
                End If
            End If

        Next

        'STEP 3: if the block is shorter then minimum duration
        '   merge it with the next block continuing in the same fashion

        process = New List(Of Subtitle)
        ' Merged successors are flagged remove; a block that was itself absorbed never absorbs the
        ' next one, so each merge joins at most two blocks.
        For i As Integer = 0 To subtitles.Count - 1
            If (i < subtitles.Count - 1) Then

                If ((subtitles(i).outTime - subtitles(i).inTime >= minInterval)) Then
                    If ((subtitles(i + 1).inTime - subtitles(i).outTime < invalidThreshold)) Then
                        ' Merges only while the combined span stays under maxDuration.
                        If ((subtitles(i + 1).outTime - subtitles(i).inTime < maxDuration) AndAlso Not subtitles(i).remove) Then
                            subtitles(i).outTime = subtitles(i + 1).outTime
                            subtitles(i + 1).remove = True
                        End If
                    End If
                    'If the subtitle duration is too short just drag it.
                ElseIf ((subtitles(i + 1).inTime - subtitles(i).outTime < invalidThreshold)) Then
                    If ((subtitles(i + 1).outTime - subtitles(i).inTime < maxDuration)) Then
                        If (Not subtitles(i).remove) Then
                            subtitles(i).outTime = subtitles(i + 1).outTime
                            subtitles(i + 1).remove = True
                        End If
                    End If
                ElseIf ((((subtitles(i).outTime - subtitles(i).inTime) < 1.5) And
                         ((subtitles(i).outTime - subtitles(i).inTime) > minInterval)) AndAlso
                         (((subtitles(i + 1).outTime - subtitles(i + 1).inTime) < 1.5) And
                         ((subtitles(i + 1).outTime - subtitles(i + 1).inTime) > minInterval)) AndAlso
                         ((subtitles(i + 1).inTime - subtitles(i).outTime) <= minInterval) AndAlso
                         Not subtitles(i).remove) Then
                    ' Durations are integers, so below 1.5 means at most one frame; both blocks
                    ' must also exceed minInterval and lie no more than minInterval apart.
                    subtitles(i).outTime = subtitles(i + 1).outTime
                    subtitles(i + 1).remove = True
                End If
            End If
            ' Flagged blocks are dropped from the result, while the adjusted times of the kept
            ' ones carry over.
            If Not subtitles(i).remove Then
                process.Add(subtitles(i))
            End If
        Next

        ' Emptying the working list lets the detector be reused; the returned list shares the same
        ' Subtitle objects.
        subtitles.Clear()
        Return process

    End Function
    Private Sub AddSubtitle(ByVal timeIn As Integer, ByVal timeOut As Integer)
        Dim subtitle As New Subtitle
        subtitle.inTime = timeIn
        subtitle.outTime = timeOut
        subtitles.Add(subtitle)
        subtitle = Nothing
    End Sub

    ''' <summary>
    ''' True if any frame from startAt to startAt + gap is above thresholdLevel; false near the
    ''' array end, where the window and another gap do not fit.
    ''' </summary>
    Private Function NextFramesAreNotBlank(ByVal data() As Integer, ByVal startAt As Integer, ByVal gap As Integer) As Boolean
        Dim i As Integer
        '--- look for smaller gap at after the end of the current block ---
        If (startAt + gap < data.Length - gap - 1) Then
            For i = startAt To startAt + gap
                If (data(i) > thresholdLevel) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' True if a frame in the window rises at least speechGap above the level at startAt; false
    ''' near the array end.
    ''' </summary>
    Private Function NextFramesAreWithinSpeechGap(ByVal data() As Integer, ByVal startAt As Integer, ByVal gap As Integer) As Boolean
        Dim i As Integer
        '--- look for smaller gap at after the end of the current block ---
        If (startAt + gap < data.Length - gap - 1) Then
            For i = startAt To startAt + gap
                If (data(i) - data(startAt) >= speechGap) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    Private Function EndOfCurrentBlock(ByVal data() As Integer, ByVal startAt As Integer, ByVal distance As Integer) As Integer
        Dim i As Integer
        If (startAt + distance < data.Length - 1) Then
            For i = startAt To startAt + distance
                ' data(i + 1) stays in range because startAt + distance < data.Length - 1.
                If ((data(i) < thresholdLevel) And (data(i + 1) < thresholdLevel)) Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function
    Private Function StartOfNextBlock(ByVal data() As Integer, ByVal startAt As Integer, ByVal distance As Integer) As Integer
        Dim i As Integer
        If (startAt + distance < data.Length - 1) Then
            For i = startAt To startAt + distance
                ' A frame exactly at thresholdLevel counts here, though it would not open a block.
                If (data(i) >= thresholdLevel) Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function
End Class
