' Tool kind codes: None is 0, Large 1, Heavy 2 and UAxisLarge 3.
Namespace Enumerations

    Public Enum ToolKindEnum
        None = 0
        Large
        Heavy
        UAxisLarge
    End Enum

End Namespace
