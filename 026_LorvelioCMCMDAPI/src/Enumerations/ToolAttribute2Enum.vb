' Second tool attribute: None is 0, DummyTool 1 and NoTool 2.
Namespace Enumerations

    Friend Enum ToolAttribute2Enum
        None = 0
        DummyTool
        NoTool
    End Enum

End Namespace
