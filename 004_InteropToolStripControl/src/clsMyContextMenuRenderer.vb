''' <summary>
''' The renderer of the toolbar's drop-down menus (the cm* context menus).
''' </summary>
Public Class clsMyContextMenuRenderer
    Inherits ToolStripProfessionalRenderer
End Class
