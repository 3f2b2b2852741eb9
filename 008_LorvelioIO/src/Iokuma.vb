''' <summary>
''' Reads one I/O point's bit state, reports machine type, closes.
''' </summary>
Public Interface Iokuma
    Function GetIoBitStatus(Signal As LorvelioIOPointInfo) As Boolean
    Function GetMachineType() As enumMachineType
    Sub close()

End Interface
