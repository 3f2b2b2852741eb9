' Tool kinds are numbered 0 to 6, with None as the default.
Namespace Enumerations

    Public Enum ToolKind2Enum
        None = 0
        Normal
        NonIndexingTool
        AttachmentTool
        UAxisTool
        ToolWithLid
        TurningTool
    End Enum

End Namespace
