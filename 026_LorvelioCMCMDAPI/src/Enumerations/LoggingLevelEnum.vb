' Logging levels are numbered 1 to 4, so an unset value of 0 matches no name.
Namespace Enumerations

    Public Enum LoggingLevelEnum
        logException = 1
        logSet = 2
        logGet = 3
        logAll = 4
    End Enum

End Namespace
