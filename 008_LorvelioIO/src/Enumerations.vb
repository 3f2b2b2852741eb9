''' <summary>
''' Signal-group selectors and API fault kinds, with three alias names reusing existing fault
''' values.
''' </summary>
Public Enum SignalTypeEnum
    All
    Inputs
    Outputs
    PanelInputs
    PanelOutputs
End Enum

Public Enum EnumAPIProblem
    Offline
    NoAPI
    OldAPI
    Exception
    NoError
    NotInstalled = NoAPI
    OutOfDate = OldAPI
    CommunicationError = Exception
End Enum
