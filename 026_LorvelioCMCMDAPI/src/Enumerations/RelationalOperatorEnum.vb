' Comparison operators are numbered 0 to 3, so Equal is the default.
Namespace Enumerations

    Friend Enum RelationalOperatorEnum
        Equal = 0
        EqualGreater
        EqualLess
        NotEqual
    End Enum

End Namespace
