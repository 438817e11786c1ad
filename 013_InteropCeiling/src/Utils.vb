''' <summary>
''' Converts subtitle timing between frame counts, SMPTE HH:MM:SS:FF strings, film feet and SubRip
''' millisecond cues, and supplies small Windows Forms helpers for alignment codes, fixed pick lists
''' and multi-line text boxes. Every timecode conversion reads the shared gbTCFrameRate and
''' gbDropFrame settings, so both must be set before converting and stay unchanged between a
''' CalculateFrames call and the CalculateSMPTE call that reverses it. FeetToSMPTE funnels its total
''' through CalculateSMPTE, and RemoveSpacesAndTabs funnels through RemoveEmptyArrayElements. Line
''' reading and line and word deletion come in TextBox and RichTextBox overloads, and the line
''' helpers query the edit control with Win32 messages through SendMessage.
''' </summary>
Module Utils

    ''' <summary>
    ''' Declared with Integer handles and parameters, so callers pass CInt(control.Handle). The
    ''' return value is whatever the edit control answers to the message, used below as a line
    ''' count, a character index or a length.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Const EM_GETLINECOUNT As Integer = &HBA
    Private Const EM_GETLINE As Integer = &HC4
    Private Const EM_LINELENGTH As Integer = &HC1
    Private Const EM_LINEFROMCHAR As Integer = &HC9
    Private Const EM_LINEINDEX As Integer = &HBB

    ''''''' SECTION - TimeCode Conversions'''''''''
    Function PositionToFrames(ByVal Position As Double, ByVal FrameLength As Double) As Integer
        ' Int floors the quotient. The 0.001 nudge stops a ratio that floating point lands just
        ' under a whole number from losing a frame: 0.6 / 0.2 evaluates to 2.9999999999999996,
        ' which would floor to 2 without it.
        Return Int(Position / FrameLength + 0.001)
    End Function

    ''' <summary>
    ''' Inverse of PositionToFrames: 10 frames at a FrameLength of 0.04 give 0.4.
    ''' </summary>
    Function FramesToPosition(ByVal Frames As Integer, ByVal FrameLength As Double) As Double
        Return Frames * FrameLength
    End Function

    ''' <summary>
    ''' Parses HH:MM:SS:FF, or the same eight digits without colons, into an absolute frame count.
    ''' Input shorter than eight characters, containing a space, or not numeric once the colons are
    ''' gone returns 0, so 0 means both the first frame and bad input.
    ''' </summary>
    Function CalculateFrames(ByVal SMPTE As String) As Integer
        Dim Hours As Integer
        Dim Minutes As Integer
        Dim Seconds As Integer
        Dim Frames As Integer
        Dim TotalSeconds As Integer
        Dim TotalMinutes As Integer

        If SMPTE.Length < 8 Then Return 0
        SMPTE = Replace(SMPTE, ":", "")
        If InStr(SMPTE, " ") Then Return 0
        If Not IsNumeric(SMPTE) Then Return 0

        ' Fields are read by fixed position from the colon-free string, so each must be exactly
        ' two digits: "01:02:03:04" becomes "01020304" and yields 1, 2, 3 and 4.
        Hours = CInt(Left(SMPTE, 2))
        Minutes = CInt(Mid(SMPTE, 3, 2))
        Seconds = CInt(Mid(SMPTE, 5, 2))
        Frames = CInt(Right(SMPTE, 2))


        TotalSeconds = (Hours * 3600 + Minutes * 60 + Seconds)

        ' Non-drop example: 00:01:00:10 at 25 fps gives 60 * 25 + 10 = 1510.
        If gbDropFrame = False Then
            Return TotalSeconds * gbTCFrameRate + Frames
        Else
            TotalMinutes = (60 * Hours) + Minutes
            ' Drop-frame counting uses 30 as the nominal rate and removes two frame numbers at the
            ' start of every minute except each tenth one. For 00:10:00:00, TotalMinutes is 10, so
            ' 30 * 600 - 2 * (10 - 1) = 18000 - 18 = 17982.
            Return 30 * (3600 * Hours + 60 * Minutes + Seconds) - 2 * (TotalMinutes - TotalMinutes \ 10) + Frames
        End If

    End Function

    ''' <summary>
    ''' Turns a frame count back into timecode at gbTCFrameRate. Formatted inserts colons, and
    ''' FourDigitsOnly drops the hours and returns seconds within the hour plus frames.
    ''' </summary>
    Function CalculateSMPTE(ByVal TotalFrames As Integer, Optional ByVal Formatted As Boolean = False, Optional ByVal FourDigitsOnly As Boolean = False) As String
        Dim myFrames As Integer
        Dim myHours As Integer
        Dim myMinutes As Integer
        Dim mySeconds As Integer
        Dim strDelimiter As String = ""


        ' This runs only at exactly 30 fps with gbDropFrame set. It re-inserts the skipped frame
        ' numbers so the plain division below can follow. 17982 is one ten-minute block of counted
        ' frames and 1798 is one dropped minute.
        If gbTCFrameRate = 30 And gbDropFrame = True Then
            Dim D As Integer = TotalFrames \ 17982
            Dim M As Integer = TotalFrames Mod 17982
            ' Example: 1800 gives D 0, M 1800 and 1798 \ 1798 = 1, so 2 is added and 1802 formats
            ' as 00:01:00:02, since frames 0 and 1 of minute one are skipped. 17982 gives D 1, M 0
            ' and -2 \ 1798 = 0 under truncating integer division, so 18 is added and 18000
            ' formats as 00:10:00:00, matching CalculateFrames.
            TotalFrames += 18 * D + 2 * ((M - 2) \ 1798)
            gbTCFrameRate = 30
        End If
        ' Integer division cascades frames into seconds, minutes and hours, and gbTCFrameRate must
        ' be nonzero. Hours wrap at 24, so a count past a day starts again at 00.
        myFrames = TotalFrames Mod gbTCFrameRate
        mySeconds = (TotalFrames \ gbTCFrameRate) Mod 60
        myMinutes = ((TotalFrames \ gbTCFrameRate) \ 60) Mod 60
        myHours = (((TotalFrames \ gbTCFrameRate) \ 60) \ 60) Mod 24

        If Formatted = True Then
            strDelimiter = ":"
        Else
            strDelimiter = ""
        End If

        ' With FourDigitsOnly the minutes are folded into seconds. For example, 3 minutes 5
        ' seconds 7 frames gives "18507" unformatted or "185:07" formatted, so past 99 seconds the
        ' first field grows beyond two digits.
        If FourDigitsOnly = False Then
            Return Format(myHours, "00") & strDelimiter & Format(myMinutes, "00") & strDelimiter & Format(mySeconds, "00") & strDelimiter & Format(myFrames, "00")
        Else
            Return Format((myMinutes * 60 + mySeconds), "00") & strDelimiter & Format(myFrames, "00")
        End If


    End Function

    ''' <summary>
    ''' Reads a footage string as feet and frames separated by a dot, at 16 frames per foot. It
    ''' hands the total to CalculateSMPTE with its defaults, so the result has no colons. "12.5"
    ''' gives 12 * 16 + 5 = 197 frames, and "12" alone gives 192. Slashes are removed first, so
    ''' "1/2.3" is read as 12 feet 3 frames.
    ''' </summary>
    Function FeetToSMPTE(ByVal szFeet As String) As String
        Dim Feet As String
        Dim Frames As String

        szFeet = Replace(szFeet, "/", "")

        Dim ix As Integer = InStr(szFeet, ".")

        If ix > 0 Then
            Feet = Left(szFeet, ix - 1)
            Frames = Right(szFeet, Len(szFeet) - ix)
        Else
            Feet = szFeet
            Frames = "0" ' Make sure we set this to string value
        End If

        ' Val reads leading digits and returns 0 for text that is not a number, so an empty frame
        ' part adds nothing.
        Return CalculateSMPTE(Val(Feet) * 16 + Val(Frames))

    End Function

    Function SpotAlignToWinAlign(ByVal align As Integer) As Integer
        ' This looks like two different places, in spot the alignment is 
        ' top, middle, bottom and windows its left, center, right
        Select Case align
            ' Spot codes 1, 2 and 3 map to 2, 0 and 1, and WinAlignToSpotAlign reverses the same
            ' table. Any other input falls out of the Select and returns 0, the Integer default.
            Case 1
                Return 2
            Case 2
                Return 0
            Case 3
                Return 1
        End Select
    End Function

    Function WinAlignToSpotAlign(ByVal align As Integer) As Integer
        ' Inverse of SpotAlignToWinAlign for 0 to 2. Other values return 0.
        Select Case align
            Case 2
                Return 1
            Case 0
                Return 2
            Case 1
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' VAlignmentToString and StringToVAlignment round-trip 0, 1 and 2. Unknown numbers become
    ''' "None", while unknown text, including "None", comes back as 0 (Top). The text match is
    ''' case-sensitive under the default Option Compare Binary.
    ''' </summary>
    Function VAlignmentToString(ByVal iAlign As Integer) As String
        Select Case iAlign
            Case 0
                Return "Top"
            Case 1
                Return "Middle"
            Case 2
                Return "Bottom"
        End Select

        Return "None"

    End Function

    Function StringToVAlignment(ByVal szAlign As String) As Integer
        Select Case szAlign
            Case "Top"
                Return 0
            Case "Middle"
                Return 1
            Case "Bottom"
                Return 2
        End Select

        Return 0

    End Function

    ''' <summary>
    ''' UnformatCues and FormatCues convert between "HH:MM:SS:FF" and the eight-digit form. Both
    ''' return an empty string for Nothing or for anything shorter than eight characters.
    ''' </summary>
    Function UnformatCues(ByVal szTime As String) As String
        If szTime Is Nothing = False Then
            If szTime.Length < 8 Then
                Return ""
            Else
                Return Replace(szTime, ":", "")
            End If
        Else
            Return ""
        End If
    End Function

    Function FormatCues(ByVal szTime As String) As String
        If szTime Is Nothing = False Then
            If szTime.Length < 8 Then
                Return ""
            Else
                ' Slices fixed positions, so the input must be the colon-free form: "01020304"
                ' becomes "01:02:03:04". An already formatted string would be sliced across its
                ' colons.
                Return Left(szTime, 2) & ":" & Mid(szTime, 3, 2) & ":" & Mid(szTime, 5, 2) & ":" & Right(szTime, 2)
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Converts a frame count to a millisecond string by multiplying by a per-frame duration chosen
    ''' from gbTCFrameRate. "000" pads to at least three digits, so 2 frames at 25 fps give "080"
    ''' and 30 frames give "1200".
    ''' </summary>
    Function FramesToMilliseconds(ByVal frames As Integer) As String

        On Error Resume Next

        Select Case gbTCFrameRate

            Case 24
                Return Format((frames * 41.708), "000")

            Case 25

                Return Format((frames * 40), "000")
            Case 30
                Return Format((frames * 33.333), "000")

            Case 60
                Return Format((frames * 16.683), "000")

            ' Rates other than 24, 25, 30 and 60 use the same 40 ms per frame as 25.
            Case Else
                Return Format((frames * 40), "000")
        End Select

    End Function

    ''' <summary>
    ''' Linear scan comparing each item to szItem with a late-bound =, stopping at the first match.
    ''' An empty combo returns False.
    ''' </summary>
    Function ComboItemExists(ByVal szItem As String, ByVal cbo As ComboBox) As Boolean
        Dim i As Integer

        For i = 0 To cbo.Items.Count - 1
            If cbo.Items(i) = szItem Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Copies elements longer than emptyThreshold characters into a new String array, growing it
    ''' one slot per kept element with ReDim Preserve. If no element qualifies, arrayOut is never
    ''' allocated and Nothing is returned, so a result must be checked before its Length is read.
    ''' </summary>
    Function RemoveEmptyArrayElements(ByVal arrayIn As Array, Optional ByVal emptyThreshold As Integer = 0) As Array
        Dim i As Integer
        Dim n As Integer
        Dim arrayOut() As String
        For i = 0 To arrayIn.Length - 1
            ' Length is resolved late-bound on each element, so a Nothing element throws here.
            If arrayIn(i).Length > emptyThreshold Then
                ReDim Preserve arrayOut(n)
                arrayOut(n) = arrayIn(i)
                n += 1
            End If
        Next
        Return arrayOut
    End Function

    ''' <summary>
    ''' Splits on spaces and tabs by first turning both into "|", so a "|" already in the text also
    ''' acts as a separator. Runs of separators produce empty pieces, which RemoveEmptyArrayElements
    ''' drops: "a  b" &amp; vbTab &amp; "c" becomes "a||b|c", then {"a", "", "b", "c"}, then {"a",
    ''' "b", "c"}. Text with no words returns Nothing.
    ''' </summary>
    Function RemoveSpacesAndTabs(ByVal stringIn As String) As Array
        stringIn = Replace(stringIn, " ", "|")
        stringIn = Replace(stringIn, vbTab, "|")
        Dim aStringSplit() As String = Split(stringIn, "|")
        Return RemoveEmptyArrayElements(aStringSplit)
    End Function

    ''' <summary>
    ''' Treats "&lt;" as an italic start and "&gt;" as an italic end, and reports whether the whole
    ''' subtitle is wrapped in them. Only the first vbCrLf is examined, so for three or more lines
    ''' the later breaks are not checked. Text with neither marker is False.
    ''' </summary>
    Function IsAllItalic(ByVal szText As String) As Boolean
        Dim breakPoint As Integer
        Dim firstItalic As Integer
        Dim Lastitalic As Integer

        firstItalic = InStr(szText, "<")
        Lastitalic = InStr(szText, ">")
        breakPoint = InStr(szText, vbCrLf)

        If firstItalic = 0 And Lastitalic = 0 Then
            Return False
        End If

        ' A ">" anywhere, even without any "<", routes into the closing-marker checks.
        If Lastitalic > 0 Then

            If breakPoint = 0 Then
                ' Not multiline, but there is italic
                If Left(szText, 1) = "<" And Right(szText, 1) = ">" Then
                    Return True
                Else
                    Return False

                End If

            Else
                ' Multiline with italic
                If Left(szText, 1) = "<" And Right(szText, 1) = ">" Then
                    ' breakPoint - 1 is the character just before the line break, and breakPoint +
                    ' 2 is the first character after the two-character vbCrLf. So "<Hi>" & vbCrLf
                    ' & "<There>" is True, while "<Hi" & vbCrLf & "There>" is False.
                    If Mid(szText, breakPoint - 1, 1) = ">" And Mid(szText, breakPoint + 2, 1) = "<" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Else
            ' no last tag, so we don't need to check it.
            ' We only get here if there is at least a first tag

            If breakPoint = 0 Then
                ' Not multiline, but there is only a beginning italic tag
                If Left(szText, 1) = "<" Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Multiline with only a starting italic tag
                If Left(szText, 1) = "<" And Mid(szText, breakPoint + 2, 1) = "<" Then
                    Return True
                Else
                    Return False
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Treats the first eight characters as HH:MM:SS and the last three as milliseconds, and
    ''' divides the milliseconds by OneFrame to get a two-digit frame field. OneFrame must therefore
    ''' be milliseconds per frame. With OneFrame 40, a cue ending in 480 gives ":12".
    ''' </summary>
    Function SubripMSToFrames(ByVal Cue As String, ByVal OneFrame As Single) As String
        Return Left(Cue, 8) & ":" & Format(Val(Right(Cue, 3)) / OneFrame, "00")

    End Function

    ''' <summary>
    ''' Builds a file dialog Filter string of description|pattern pairs joined by "|", with no "|"
    ''' after the last pair. The order here fixes the one-based FilterIndex of each format, so any
    ''' FilterIndex check depends on it.
    ''' </summary>
    Function GetFileOpenFilterList() As String
        Dim Filter As New Text.StringBuilder
        Filter.Append("Spot 5 subtitle file (*.spt)|*.spt|")
        Filter.Append("Screen Subtitling Systems PAC file (*.pac)|*.pac|")
        Filter.Append("EBU STL file (*.ebu)|*.stl|")
        Filter.Append("Scantitling 890 file (*.890)|*.890|")
        Filter.Append("Text file (*.txt)|*.txt|")
        Filter.Append("SubRip text file (*.srt)|*.srt|")
        Filter.Append("MicroDVD text files (*.sub, *.txt)|*.sub;*.txt")
        Return Filter.ToString
    End Function


#Region " Language Lists "
    ''' <summary>
    ''' Appends the fixed language names to whatever the combo already holds, so calling it twice
    ''' duplicates them. It then selects Index, which must lie within the item count or the
    ''' assignment throws. FillLanguageList adds the same names in the same order, so an index taken
    ''' from one control selects the same language in the other.
    ''' </summary>
    Sub FillLanguageToolStripCombo(ByVal combo As ToolStripComboBox, Optional ByVal Index As Integer = 0)

        combo.Items.Add("Albanian")
        combo.Items.Add("Arabic (Saudia Arabia)")
        combo.Items.Add("Arabic (Algeria)")
        combo.Items.Add("Arabic (Bahrain)")
        combo.Items.Add("Arabic (Egypt)")
        combo.Items.Add("Arabic (Iraq)")
        combo.Items.Add("Arabic (Jordan)")
        combo.Items.Add("Arabic (Kuwait)")
        combo.Items.Add("Arabic (Lebanon)")
        combo.Items.Add("Arabic (Libya)")
        combo.Items.Add("Arabic (Morocco)")
        combo.Items.Add("Arabic (Oman)")
        combo.Items.Add("Arabic (Qatar)")
        combo.Items.Add("Arabic (Syria)")
        combo.Items.Add("Arabic (Tunisia)")
        combo.Items.Add("Arabic (UAE)")
        combo.Items.Add("Arabic (Yemen)")
        combo.Items.Add("Basque")
        combo.Items.Add("Belarusian")
        combo.Items.Add("Bulgarian")
        combo.Items.Add("Catalan")
        combo.Items.Add("Chinese PRC")
        combo.Items.Add("Chinese Singapore")
        combo.Items.Add("Chinese Taiwan")
        combo.Items.Add("Chinese Hong Kong")
        combo.Items.Add("Chinese Macao")
        combo.Items.Add("Croatian")
        combo.Items.Add("Czech")
        combo.Items.Add("Danish")
        combo.Items.Add("Dutch (Netherlands)")
        combo.Items.Add("Dutch (Belgium)")
        combo.Items.Add("English (SDH)")
        combo.Items.Add("English (Template)")
        combo.Items.Add("English (UK)")
        combo.Items.Add("English (US)")
        combo.Items.Add("Estonian")
        combo.Items.Add("Faroese")
        combo.Items.Add("Farsi")
        combo.Items.Add("Filipino")
        combo.Items.Add("Finnish")
        combo.Items.Add("French")
        combo.Items.Add("French (Belgium)")
        combo.Items.Add("French (Canada)")
        combo.Items.Add("French (Luxembourg")
        combo.Items.Add("French (Switzerland)")
        combo.Items.Add("Frisian (Netherlands)")
        combo.Items.Add("FYRO Macedonian")
        combo.Items.Add("Galician")
        combo.Items.Add("German")
        combo.Items.Add("German (Austria)")
        combo.Items.Add("German (Luxembourg)")
        combo.Items.Add("German (Switzerland)")
        combo.Items.Add("Greek")
        combo.Items.Add("Hebrew")
        combo.Items.Add("Hindi")
        combo.Items.Add("Hungarian")
        combo.Items.Add("Icelandic")
        combo.Items.Add("Indonesian")
        combo.Items.Add("Italian")
        combo.Items.Add("Italian (Switzerland)")
        combo.Items.Add("Japanese")
        combo.Items.Add("Korean")
        combo.Items.Add("Latvian")
        combo.Items.Add("Lithuanian")
        combo.Items.Add("Mongolian")
        combo.Items.Add("Norwegian (Bokmal)")
        combo.Items.Add("Norwegian (Nynorsk)")
        combo.Items.Add("Polish")
        combo.Items.Add("Portuguese (Portugal)")
        combo.Items.Add("Portuguese (Brazil)")
        combo.Items.Add("Romanian")
        combo.Items.Add("Russian")
        combo.Items.Add("Serbian")
        combo.Items.Add("Serbo-Croatian")
        combo.Items.Add("Slovak")
        combo.Items.Add("Slovenian")
        combo.Items.Add("Spanish (Spain)")
        combo.Items.Add("Spanish (Latin America)")
        combo.Items.Add("Swedish")
        combo.Items.Add("Swedish (Finland)")
        combo.Items.Add("Thai")
        combo.Items.Add("Turkish")
        combo.Items.Add("Ukrainian")
        combo.Items.Add("Urdu")
        combo.Items.Add("Uzbec (Cyrillic)")
        combo.Items.Add("Uzbec (Latin)")
        combo.Items.Add("Vietnamese")
        combo.Items.Add("Yiddish")

        combo.SelectedIndex = Index

    End Sub

    ''' <summary>
    ''' ListBox counterpart of FillLanguageToolStripCombo. The two lists must be edited together to
    ''' keep their indexes aligned.
    ''' </summary>
    Sub FillLanguageList(ByVal list As ListBox, Optional ByVal Index As Integer = 0)
        list.Items.Add("Albanian")
        list.Items.Add("Arabic (Saudia Arabia)")
        list.Items.Add("Arabic (Algeria)")
        list.Items.Add("Arabic (Bahrain)")
        list.Items.Add("Arabic (Egypt)")
        list.Items.Add("Arabic (Iraq)")
        list.Items.Add("Arabic (Jordan)")
        list.Items.Add("Arabic (Kuwait)")
        list.Items.Add("Arabic (Lebanon)")
        list.Items.Add("Arabic (Libya)")
        list.Items.Add("Arabic (Morocco)")
        list.Items.Add("Arabic (Oman)")
        list.Items.Add("Arabic (Qatar)")
        list.Items.Add("Arabic (Syria)")
        list.Items.Add("Arabic (Tunisia)")
        list.Items.Add("Arabic (UAE)")
        list.Items.Add("Arabic (Yemen)")
        list.Items.Add("Basque")
        list.Items.Add("Belarusian")
        list.Items.Add("Bulgarian")
        list.Items.Add("Catalan")
        list.Items.Add("Chinese PRC")
        list.Items.Add("Chinese Singapore")
        list.Items.Add("Chinese Taiwan")
        list.Items.Add("Chinese Hong Kong")
        list.Items.Add("Chinese Macao")
        list.Items.Add("Croatian")
        list.Items.Add("Czech")
        list.Items.Add("Danish")
        list.Items.Add("Dutch (Netherlands)")
        list.Items.Add("Dutch (Belgium)")
        list.Items.Add("English (SDH)")
        list.Items.Add("English (Template)")
        list.Items.Add("English (UK)")
        list.Items.Add("English (US)")
        list.Items.Add("Estonian")
        list.Items.Add("Faroese")
        list.Items.Add("Farsi")
        list.Items.Add("Filipino")
        list.Items.Add("Finnish")
        list.Items.Add("French")
        list.Items.Add("French (Belgium)")
        list.Items.Add("French (Canada)")
        list.Items.Add("French (Luxembourg")
        list.Items.Add("French (Switzerland)")
        list.Items.Add("Frisian (Netherlands)")
        list.Items.Add("FYRO Macedonian")
        list.Items.Add("Galician")
        list.Items.Add("German")
        list.Items.Add("German (Austria)")
        list.Items.Add("German (Luxembourg)")
        list.Items.Add("German (Switzerland)")
        list.Items.Add("Greek")
        list.Items.Add("Hebrew")
        list.Items.Add("Hindi")
        list.Items.Add("Hungarian")
        list.Items.Add("Icelandic")
        list.Items.Add("Indonesian")
        list.Items.Add("Italian")
        list.Items.Add("Italian (Switzerland)")
        list.Items.Add("Japanese")
        list.Items.Add("Korean")
        list.Items.Add("Latvian")
        list.Items.Add("Lithuanian")
        list.Items.Add("Mongolian")
        list.Items.Add("Norwegian (Bokmal)")
        list.Items.Add("Norwegian (Nynorsk)")
        list.Items.Add("Polish")
        list.Items.Add("Portuguese (Portugal)")
        list.Items.Add("Portuguese (Brazil)")
        list.Items.Add("Romanian")
        list.Items.Add("Russian")
        list.Items.Add("Serbian")
        list.Items.Add("Serbo-Croatian")
        list.Items.Add("Slovak")
        list.Items.Add("Slovenian")
        list.Items.Add("Spanish (Spain)")
        list.Items.Add("Spanish (Latin America)")
        list.Items.Add("Swedish")
        list.Items.Add("Swedish (Finland)")
        list.Items.Add("Thai")
        list.Items.Add("Turkish")
        list.Items.Add("Ukrainian")
        list.Items.Add("Urdu")
        list.Items.Add("Uzbec (Cyrillic)")
        list.Items.Add("Uzbec (Latin)")
        list.Items.Add("Vietnamese")
        list.Items.Add("Yiddish")

        list.SelectedIndex = Index

    End Sub

    ''' <summary>
    ''' Selects the first item whose ToString equals entry exactly, and leaves the current selection
    ''' as it was if none matches. The ComboBox and ToolStripComboBox overloads below behave the
    ''' same.
    ''' </summary>
    Sub SetListIndexFromString(ByVal list As ListBox, ByVal entry As String)

        Dim i As Integer
        For i = 0 To list.Items.Count - 1
            If list.Items(i).ToString = entry Then
                list.SelectedIndex = i
                Return
            End If
        Next

    End Sub

    Sub SetListIndexFromString(ByVal list As ComboBox, ByVal entry As String)

        Dim i As Integer
        For i = 0 To list.Items.Count - 1
            If list.Items(i).ToString = entry Then
                list.SelectedIndex = i
                Return
            End If
        Next

    End Sub

    Sub SetListIndexFromString(ByVal list As ToolStripComboBox, ByVal entry As String)

        Dim i As Integer
        For i = 0 To list.Items.Count - 1
            If list.Items(i).ToString = entry Then
                list.SelectedIndex = i
                Return
            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends seven video standards and selects Index. Anything reading SelectedIndex relies on
    ''' this order.
    ''' </summary>
    Sub FillVideoStandardList(ByVal Combo As ComboBox, Optional ByVal Index As Integer = 0)
        Combo.Items.Add("23.976 fps")
        Combo.Items.Add("24 fps")
        Combo.Items.Add("PAL")
        Combo.Items.Add("NTSC DF")
        Combo.Items.Add("NTSC NDF")
        Combo.Items.Add("59.94 fps")
        Combo.Items.Add("60 fps")

        Combo.SelectedIndex = Index

    End Sub
#End Region

    ''' <summary>
    ''' Maps 0, 1 and 2, the Left, Right and Center order of HorizontalAlignment, to the middle-row
    ''' ContentAlignment value, returned as its Integer. Other codes return 0.
    ''' </summary>
    Function labelAlign(ByVal tbAlign As Integer) As Integer
        Select Case tbAlign
            Case 0
                Return ContentAlignment.MiddleLeft
            Case 1
                Return ContentAlignment.MiddleRight
            Case 2
                Return ContentAlignment.MiddleCenter
        End Select

    End Function

    ''' <summary>
    ''' Sizes the box to numberOfLines font lines plus one pixel per line: a font height of 12 with
    ''' two lines gives 26.
    ''' </summary>
    Sub SetTextboxHeight(ByVal tb As TextBox, ByVal f As Font, ByVal numberOfLines As Integer)
        tb.Height = CInt(f.GetHeight * numberOfLines + 1 * numberOfLines)
    End Sub

    Function GetTextBoxLine(ByVal tb As TextBox, ByVal lineIndex As Integer) As String
        ' For getting lines out of a textbox, MultiLine property must be TRUE and WordWrap must be FALSE
        If tb.Text.Length < 1 Then Return ""
        Dim charIndex As Integer = tb.GetFirstCharIndexFromLine(lineIndex)
        ' EM_LINELENGTH, given a character index, returns the length of the line containing it
        ' without its line break. Mid needs a one-based start, hence charIndex + 1 on the
        ' zero-based index from GetFirstCharIndexFromLine.
        Dim lineLength As Integer = SendMessage(CInt(tb.Handle), EM_LINELENGTH, charIndex, 0&)
        Return Mid(tb.Text, charIndex + 1, lineLength)
    End Function

    ''' <summary>
    ''' Same steps as the TextBox overload, for a RichTextBox.
    ''' </summary>
    Function GetTextBoxLine(ByVal tb As RichTextBox, ByVal lineIndex As Integer) As String
        ' For getting lines out of a textbox, MultiLine property must be TRUE and WordWrap must be FALSE
        If tb.Text.Length < 1 Then Return ""
        Dim charIndex As Integer = tb.GetFirstCharIndexFromLine(lineIndex)
        Dim lineLength As Integer = SendMessage(CInt(tb.Handle), EM_LINELENGTH, charIndex, 0&)
        Return Mid(tb.Text, charIndex + 1, lineLength)
    End Function

    ''' <summary>
    ''' Reads the whole line and measures it, so empty text gives 0.
    ''' </summary>
    Function GetTextBoxLineLength(ByVal tb As TextBox, ByVal lineIndex As Integer) As Integer
        ' For getting lines out of a textbox, MultiLine property must be TRUE and WordWrap must be FALSE
        Return GetTextBoxLine(tb, lineIndex).Length
    End Function

    Function GetTextBoxLineLength(ByVal tb As RichTextBox, ByVal lineIndex As Integer) As Integer
        ' For getting lines out of a textbox, MultiLine property must be TRUE and WordWrap must be FALSE
        Return GetTextBoxLine(tb, lineIndex).Length
    End Function

    ''' <summary>
    ''' EM_GETLINECOUNT counts lines as the control lays them out, and an empty control still
    ''' reports one line.
    ''' </summary>
    Function GetTextBoxLineCount(ByVal tb As TextBox) As Integer
        Return SendMessage(CInt(tb.Handle), EM_GETLINECOUNT, 0, 0)
    End Function

    Function GetTextBoxLineCount(ByVal tb As RichTextBox) As Integer
        Return SendMessage(CInt(tb.Handle), EM_GETLINECOUNT, 0, 0)
    End Function

    ''' <summary>
    ''' EM_LINEINDEX returns the zero-based character index where lineIndex starts, and -1 means the
    ''' line holding the caret.
    ''' </summary>
    Function GetTextBoxFirstCharIndexFromLine(ByVal tb As TextBox, ByVal lineIndex As Integer) As Integer
        Return SendMessage(CInt(tb.Handle), EM_LINEINDEX, lineIndex, 0)
    End Function

    Function GetTextBoxFirstCharIndexFromLine(ByVal tb As RichTextBox, ByVal lineIndex As Integer) As Integer
        Return SendMessage(CInt(tb.Handle), EM_LINEINDEX, lineIndex, 0)
    End Function

    ''' <summary>
    ''' EM_LINEFROMCHAR returns the zero-based index of the line holding charIndex.
    ''' </summary>
    Function GetTextBoxLineNumberFromCharIndex(ByVal tb As TextBox, ByVal charIndex As Integer) As Integer
        Return SendMessage(CInt(tb.Handle), EM_LINEFROMCHAR, charIndex, 0)
    End Function

    Function GetTextBoxLineNumberFromCharIndex(ByVal tb As RichTextBox, ByVal charIndex As Integer) As Integer
        Return SendMessage(CInt(tb.Handle), EM_LINEFROMCHAR, charIndex, 0)
    End Function

    ''' <summary>
    ''' Counts occurrences of the character whose code is bChar by repeated InStr, restarting one
    ''' past each hit. "a,b,,c" with 44 gives 3, and an empty string gives 0.
    ''' </summary>
    Function GetCharCount(ByVal szText As String, ByVal bChar As Byte) As Integer
        Dim count As Integer, n As Integer
        Dim searchStart As Integer = 1
        Do
            n = InStr(searchStart, szText, Chr(bChar))

            If n = 0 Then Exit Do

            count += 1
            searchStart = n + 1

        Loop

        Return count
    End Function

    ''' <summary>
    ''' Deletes the line holding the caret together with the vbCrLf after it. With wParam -1,
    ''' EM_LINEINDEX and EM_LINELENGTH act on the caret's line, which assumes nothing is selected.
    ''' </summary>
    Sub DeleteLine(ByVal tb As TextBox)

        Dim start As Integer = SendMessage(CInt(tb.Handle), EM_LINEINDEX, -1, 0&)
        Dim lineLength As Integer = SendMessage(CInt(tb.Handle), EM_LINELENGTH, -1, 0&)

        tb.SelectionStart = start

        ' SelectionStart is zero-based, so adding lineLength + 1 gives the one-based position just
        ' past the line, where its break would start.
        Dim CRLFtest As String = Mid(tb.Text, tb.SelectionStart + lineLength + 1, 2)
        If CRLFtest = vbCrLf Then
            tb.SelectionLength = lineLength + 2
        Else
            tb.SelectionLength = lineLength
        End If

        tb.SelectedText = ""

        ' Deleting the last line leaves the previous line's break at the end, and trimming it
        ' stops an empty line from remaining. Example: "a" & vbCrLf & "b" with the caret on b
        ' gives start 3 and length 1 with no break after it, so "b" is removed and the trailing
        ' vbCrLf trimmed, leaving "a".
        If Right(tb.Text, 2) = vbCrLf Then
            tb.Text = Left(tb.Text, Len(tb.Text) - 2)
        End If

    End Sub

    ''' <summary>
    ''' RichTextBox version of the TextBox overload, with the same steps.
    ''' </summary>
    Sub DeleteLine(ByVal tb As RichTextBox)

        Dim start As Integer = SendMessage(CInt(tb.Handle), EM_LINEINDEX, -1, 0&)
        Dim lineLength As Integer = SendMessage(CInt(tb.Handle), EM_LINELENGTH, -1, 0&)

        tb.SelectionStart = start

        Dim CRLFtest As String = Mid(tb.Text, tb.SelectionStart + lineLength + 1, 2)
        If CRLFtest = vbCrLf Then
            tb.SelectionLength = lineLength + 2
        Else
            tb.SelectionLength = lineLength
        End If

        tb.SelectedText = ""

        If Right(tb.Text, 2) = vbCrLf Then
            tb.Text = Left(tb.Text, Len(tb.Text) - 2)
        End If

    End Sub

    Sub DeleteWord(ByVal tb As TextBox, ByVal CurPos As Integer)
        'Delete word if <ctrl>+BACKSPACE is pressed
        'that is, delete all characters to the right of the cursor until you reach
        'a space, return, period, comma, semi-colon, colon, exclamation point, or question mark

        If CurPos >= tb.Text.Length Then Exit Sub

        ' Only the selection length is set, never its start, so the deletion begins at the current
        ' SelectionStart, and CurPos must equal it. lNext is one-based, so the character it reads
        ' sits at zero-based lNext - 1.
        For lNext As Long = CurPos + 1 To Len(tb.Text)
            Select Case Asc(Mid(tb.Text, lNext, 1))
                Case 13
                    ' The selection reaches through the carriage return itself.
                    tb.SelectionLength = lNext - CurPos
                    If tb.SelectionLength = 0 Then tb.SelectionLength = 1
                    Exit For
                Case 32
                    ' Deletes the word plus the whole run of spaces after it, to the end of the
                    ' text if the run reaches it. Example: "ab  cd" with CurPos 0 selects 4
                    ' characters, "ab  ".
                    For lOffset As Long = 1 To Len(tb.Text)
                        If Mid(tb.Text, lNext + lOffset, 1) = " " Then Continue For
                        tb.SelectionLength = lNext + lOffset - CurPos - 1
                        Exit For
                    Next
                    Exit For
                Case 10, 44, 46, 58, 59, 33, 63 ' TEXT Line and above include line feed character
                    ' Stops just before the punctuation mark or line feed, so "ab, c" with CurPos
                    ' 0 deletes "ab" and keeps the comma. When the mark sits right at the caret
                    ' the length would be 0, so it is raised to 1 and the mark alone is deleted.
                    tb.SelectionLength = lNext - CurPos - 1 ' keep line feed character in
                    If tb.SelectionLength = 0 Then tb.SelectionLength = 1
                    Exit For
                Case Else
                    ' A word that runs to the end of the text with no stop character is selected
                    ' through its last character.
                    If lNext = Len(tb.Text) Then tb.SelectionLength = lNext - CurPos : Exit For
            End Select
        Next

        tb.SelectedText = ""

    End Sub

    ''' <summary>
    ''' Same scan as the TextBox overload, applied to a RichTextBox. The same rule that CurPos must
    ''' equal SelectionStart holds.
    ''' </summary>
    Sub DeleteWord(ByVal tb As RichTextBox, ByVal CurPos As Integer)
        'Delete word if <ctrl>+BACKSPACE is pressed
        'that is, delete all characters to the right of the cursor until you reach
        'a space, return, period, comma, semi-colon, colon, exclamation point, or question mark

        If CurPos >= tb.Text.Length Then Exit Sub

        For lNext As Long = CurPos + 1 To Len(tb.Text)
            Select Case Asc(Mid(tb.Text, lNext, 1))
                Case 13
                    tb.SelectionLength = lNext - CurPos
                    If tb.SelectionLength = 0 Then tb.SelectionLength = 1
                    Exit For
                Case 32
                    For lOffset As Long = 1 To Len(tb.Text)
                        If Mid(tb.Text, lNext + lOffset, 1) = " " Then Continue For
                        tb.SelectionLength = lNext + lOffset - CurPos - 1
                        Exit For
                    Next
                    Exit For
                Case 10, 44, 46, 58, 59, 33, 63 ' TEXT Line and above include line feed character
                    tb.SelectionLength = lNext - CurPos - 1 ' keep line feed character in
                    If tb.SelectionLength = 0 Then tb.SelectionLength = 1
                    Exit For
                Case Else
                    If lNext = Len(tb.Text) Then tb.SelectionLength = lNext - CurPos : Exit For
            End Select
        Next

        tb.SelectedText = ""

    End Sub

End Module
