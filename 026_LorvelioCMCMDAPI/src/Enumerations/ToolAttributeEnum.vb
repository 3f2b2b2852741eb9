' Gives one integer code to each tool attribute combination, numbered 0 to 20 in declaration
' order.
Namespace Enumerations

    Public Enum ToolAttributeEnum
        None = 0
        HeavyTool
        PlanarTool
        PlanarHeavyTool
        AttachmentTool
        AttachmentHeavyTool
        UAxisTool
        UAxisHeavyTool
        ManualAttachTool
        ToolWithLid
        ''' <summary>
        ''' Each large-diameter variant sits 10 above its base value, so HeavyTool is 1 and
        ''' LargeDiameterHeavyTool is 11.
        ''' </summary>
        LargeDiameterTool
        LargeDiameterHeavyTool
        LargeDiameterPlanarTool
        LargeDiameterPlanarHeavyTool
        LargeDiameterAttachTool
        LargeDiameterAttachHeavyTool
        LargeDiameterUAxisTool
        LargeDiameterUAxisHeavyTool
        LargeDiameterManualAttachTool
        LargeDiameterToolWithLid
        DummyTool
    End Enum

End Namespace
