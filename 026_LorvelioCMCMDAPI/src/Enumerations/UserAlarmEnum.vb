' Alarm levels: D is 1, C 2 and B 3, and LEVEL3 is another name for B.
Namespace Enumerations

    Public Enum UserAlarmEnum
        D = 1
        C
        B
        LEVEL3 = B
    End Enum

End Namespace
