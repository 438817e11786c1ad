''' <summary>
''' Colour conversion and focus plumbing shared by every control made for the VB6 host.
''' Each control project compiles this file in as a link.
''' </summary>
Public Module ActiveXControlHelpers

    ' The COLOR_* index of the OLE system-colour form (&H80000000 Or index), as KnownColor.
    Private ReadOnly SystemColorIndex As KnownColor() = {
        KnownColor.ScrollBar, KnownColor.Desktop, KnownColor.ActiveCaption, KnownColor.InactiveCaption,
        KnownColor.Menu, KnownColor.Window, KnownColor.WindowFrame, KnownColor.MenuText,
        KnownColor.WindowText, KnownColor.ActiveCaptionText, KnownColor.ActiveBorder, KnownColor.InactiveBorder,
        KnownColor.AppWorkspace, KnownColor.Highlight, KnownColor.HighlightText, KnownColor.Control,
        KnownColor.ControlDark, KnownColor.GrayText, KnownColor.ControlText, KnownColor.InactiveCaptionText,
        KnownColor.ControlLightLight, KnownColor.ControlDarkDark, KnownColor.ControlLight, KnownColor.InfoText,
        KnownColor.Info, KnownColor.ButtonFace, KnownColor.HotTrack, KnownColor.GradientActiveCaption,
        KnownColor.GradientInactiveCaption, KnownColor.MenuHighlight, KnownColor.MenuBar}

    ''' <summary>OLE_COLOR (&H00BBGGRR, or &H80000000 Or a system-colour index) to an opaque Color.</summary>
    Public Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Dim c As Color
        If (oleColor And &H80000000) <> 0 Then
            Dim index As Integer = oleColor And &HFFFF
            If index >= SystemColorIndex.Length Then Return Color.Black
            c = Color.FromKnownColor(SystemColorIndex(index))
        Else
            c = Color.FromArgb(oleColor And &HFF, (oleColor >> 8) And &HFF, (oleColor >> 16) And &HFF)
        End If
        Return Color.FromArgb(255, c.R, c.G, c.B)
    End Function

    ''' <summary>A Color to OLE_COLOR (&H00BBGGRR).</summary>
    Public Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return CInt(color.R) Or (CInt(color.G) << 8) Or (CInt(color.B) << 16)
    End Function

    ''' <summary>
    ''' Hooks handler to LostFocus of ctl and of every child under it, children added later too.
    ''' </summary>
    Public Sub WireUpHandlers(ByVal ctl As Control, ByVal handler As EventHandler)
        If ctl Is Nothing Then Return
        AddHandler ctl.LostFocus, handler
        AddHandler ctl.ControlAdded, Sub(sender As Object, e As ControlEventArgs) WireUpHandlers(e.Control, handler)
        For Each child As Control In ctl.Controls
            WireUpHandlers(child, handler)
        Next
    End Sub

    ''' <summary>
    ''' Called when the control loses focus: its ValidationHandler raises Leave, Validating and
    ''' Validated once focus is outside the control, which a VB6 host does not do for it.
    ''' </summary>
    Public Sub HandleFocus(ByVal control As UserControl)
        Dim handler As Reflection.MethodInfo = control.GetType().GetMethod("ValidationHandler",
            Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        If handler IsNot Nothing Then handler.Invoke(control, New Object() {control, EventArgs.Empty})
    End Sub

End Module
