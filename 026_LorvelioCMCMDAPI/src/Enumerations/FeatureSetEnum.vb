' Numbers three features; the last three names are aliases that share the values 1 to 3.
Namespace Enumerations

    Friend Enum FeatureSetEnum
        None = 0
        EightDigitsToolID = 1
        MOPTool = 2
        UserAlarm = 3
        feature1 = EightDigitsToolID
        EditLevel = MOPTool
        Production = UserAlarm
    End Enum

End Namespace
