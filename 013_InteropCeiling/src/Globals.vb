''' <summary>
''' The timecode settings that Utils reads. Like Utils, the module is Friend, so only this
''' library's own code reaches them.
''' </summary>
Module Globals
    ''' <summary>Nominal frames per second of the timecode. Utils divides by it, so it is never 0.</summary>
    Public gbTCFrameRate As Integer = 25
    ''' <summary>True when the timecode counts drop-frame (29.97 fps NTSC).</summary>
    Public gbDropFrame As Boolean = False
End Module
