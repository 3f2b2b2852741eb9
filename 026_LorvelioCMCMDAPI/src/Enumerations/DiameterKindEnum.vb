' Classifies a tool's diameter or boring style as an integer code.
Namespace Enumerations

    Public Enum DiameterKindEnum
        None = 0
        Normal
        LargeDiameterTool
        SuperLargeDiameterTool
        SmallDiameterTool
        StandardBoringTool
        MediumDiameterTool
        MediumDiameterBoringTool
        LargeDiameterSingleSideBoringTool
        LargeDiameterDoubleSideBoringTool
        ''' <summary>
        ''' Values count up from 0 in declaration order, so this one is 10 and inserting a member
        ''' renumbers every later one.
        ''' </summary>
        SuperLargeDiameterSingleSideBoringTool
    End Enum

End Namespace
