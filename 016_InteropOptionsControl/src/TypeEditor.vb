''' <summary>
''' Exposes a COM-visible design-time type editor that adds nothing to the base UITypeEditor
''' behavior.
''' </summary>
<ComClass("86e86992-abbf-4e58-9b89-672737d6dac0", "bb6c4223-7808-4cb2-8994-bbbf947d8771", "3a12532f-6653-4e41-9941-aeb38708239a")> _
Public Class TypeEditor
    Inherits System.Drawing.Design.UITypeEditor

    ''' <summary>
    ''' Matches the class GUID in the ComClass attribute, so both must change together.
    ''' </summary>
    Public Const ClassId As String = _
        "86e86992-abbf-4e58-9b89-672737d6dac0"

    'Default Constructor
    Public Sub New()

    End Sub

End Class
