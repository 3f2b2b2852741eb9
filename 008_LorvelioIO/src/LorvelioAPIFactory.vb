''' <summary>
''' Hands out the Iokuma the program reads bits through: the simulation when this is not a machine.
''' </summary>
Public Class LorvelioAPIFactory
    Public Shared Function GetAPI() As Iokuma
        Using Reader As New LorvelioIOReader
            If Reader.SimMode Then Return New SimIokuma
        End Using
        ' The machine's own API is not part of this program.
        Throw New APIInializeException(EnumAPIProblem.NoAPI, "No Lorvelio API is installed on this machine")
    End Function
End Class
