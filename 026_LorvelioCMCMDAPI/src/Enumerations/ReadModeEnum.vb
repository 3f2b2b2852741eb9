' Holds a single read mode, A, whose value is 0.
Namespace Enumerations

    Public Enum ReadModeEnum
        A
    End Enum

End Namespace
