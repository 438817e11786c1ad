''' <summary>
''' The product's toolbar renderer. Controls cast it to ToolStripProfessionalRenderer and set
''' RoundedEdges. Each toolbar control compiles this file in as a link.
''' </summary>
Public Class clsMyToolStripRenderer
    Inherits ToolStripProfessionalRenderer
End Class
