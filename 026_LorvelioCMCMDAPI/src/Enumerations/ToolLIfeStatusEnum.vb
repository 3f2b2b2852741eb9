' Tool life result where OK is 0, which is also the default, and NG is 1.
Namespace Enumerations

    Public Enum ToolLifeStatusEnum
        OK = 0
        NG
    End Enum

End Namespace
