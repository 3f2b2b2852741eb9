' Declares a feature-set enumeration whose only member, None, is zero.
Namespace Enumerations
    Enum FeatureSetEnum
        None = 0
    End Enum
End Namespace
