' Declares an exception type built on ApplicationException, with an optional error message.
Namespace DataAPI

    Public Class CAPISpecException

        Inherits System.ApplicationException

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The message is exposed through the inherited Message property.
        ''' </summary>
        Public Sub New(ByVal strErrorMessage As String)
            MyBase.New(strErrorMessage)
        End Sub

    End Class

End Namespace
