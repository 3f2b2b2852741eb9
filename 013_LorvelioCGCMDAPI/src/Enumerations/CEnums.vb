' Declares the enumerations for API type, validation level, relational operators, control type and
' logging level, with strict typing on.
Option Strict On
Namespace Enumerations

    Friend Enum ApiTypeEnum
        THINC_API = 0
        OSP_API = 1
        ALL_API = 2
    End Enum

    Friend Enum ValidateLevelEnum As Integer
        Exact = 0
        SameOrHigher = 1
        SameOrLower = 2
        All = 3
        Higher = 4
        Lower = 5
    End Enum

    Friend Enum RelationalOperatorEnum As Integer
        Equal = 0
        EqualGreater = 1
        EqualLess = 2
        NotEqual = 3
    End Enum

    ''' <summary>
    ''' Members after None are distinct powers of two, so they can be combined bitwise; for example,
    ''' P300L Or P300G is 72.
    ''' </summary>
    Public Enum ControlTypeEnum
        None = 0
        P100 = 1
        P200 = 2
        P300SLP = 4
        P300L = 8
        P300SMP = 16
        P300M = 32
        P300G = 64
    End Enum

    Public Enum LoggingLevelEnum
        logException = 1
        logSet = 2
        logGet = 3
        logAll = 4
        ''' <summary>
        ''' An alias with value 2, so it compares equal to logSet.
        ''' </summary>
        log_writer = logSet
    End Enum

End Namespace
