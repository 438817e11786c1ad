''' <summary>
''' One speech block found by ActivityDetector, counted in envelope frames. A class, so the
''' detector's passes adjust and flag the same block in place.
''' </summary>
Public Class Subtitle
    Public inTime As Integer
    Public outTime As Integer
    Public remove As Boolean
End Class
