' Read modes A, B and S are 0, 1 and 2, and STANDARD is another name for S.
Namespace Enumerations

    Public Enum FileReadModeEnum
        A
        B
        S
        STANDARD = S
    End Enum

End Namespace
