''' <summary>
''' Serializable exception, created either empty or with a message and an inner exception passed to
''' Exception.
''' </summary>
<Serializable()> _
Public Class ComRegistrationException
    Inherits Exception

    Public Sub New()
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
