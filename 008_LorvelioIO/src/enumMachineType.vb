''' <summary>
''' Machine kinds: Lathe is 0, Mill 1, and Sim explicitly 5.
''' </summary>
Public Enum enumMachineType
    Lathe
    Mill
    Sim = 5
End Enum
