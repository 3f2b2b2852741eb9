''' <summary>
''' Exception type that adds nothing to its base: each constructor forwards to Exception, and
''' Message returns the base message unchanged.
''' </summary>
<Serializable()> _
Public Class CRegistrationException
    Inherits Exception

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            Return MyBase.Message()
        End Get
    End Property

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
