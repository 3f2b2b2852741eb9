' Tool registration operations: Pot is 0, NextTool 1 and Spindle 2.
Namespace Enumerations

    Friend Enum RegisterToolOperationEnum
        Pot = 0
        NextTool
        Spindle
    End Enum

End Namespace
