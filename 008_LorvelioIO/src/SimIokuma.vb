''' <summary>
''' Simulation machine: a signal's bit is the St (state) column of the simulation CSV, 1 for on.
''' </summary>
Public Class SimIokuma
    Implements Iokuma

    Public Function GetIoBitStatus(Signal As LorvelioIOPointInfo) As Boolean Implements Iokuma.GetIoBitStatus
        Return Signal.State = "1"
    End Function

    Public Function GetMachineType() As enumMachineType Implements Iokuma.GetMachineType
        Return enumMachineType.Sim
    End Function

    Public Sub close() Implements Iokuma.close
    End Sub
End Class
