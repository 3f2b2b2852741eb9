' Normal is 2 and ThroughCoolant is 1, so the default value of 0 names neither.
Namespace Enumerations

    Friend Enum ThroughCoolantToolEnum
        Normal = 2
        ThroughCoolant = 1
    End Enum

End Namespace
