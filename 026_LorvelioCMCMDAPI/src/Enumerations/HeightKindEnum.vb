' Tool height classes: None is 0, Normal 1 and LongTool 2.
Namespace Enumerations

    Public Enum HeightKindEnum
        None = 0
        Normal
        LongTool
    End Enum

End Namespace
