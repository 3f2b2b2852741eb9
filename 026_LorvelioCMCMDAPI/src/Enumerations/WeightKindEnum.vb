' Weight classes: None is 0, Normal 1, HeavyTool 2 and LightWeightTool 3.
Namespace Enumerations

    Public Enum WeightKindEnum
        None = 0
        Normal
        HeavyTool
        LightWeightTool
    End Enum

End Namespace
