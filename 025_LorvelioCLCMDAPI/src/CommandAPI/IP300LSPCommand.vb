' Declares the operations a command object must offer to edit tool offsets and to register,
' attach, detach and delete tools, edges and cutting positions; being Friend, it is visible only
' inside this assembly. Each of the three offset operations has two overloads. One addresses the
' value by tool number, edge and cutting position. The other addresses it by offset index and tool
' subsystem. Both overloads take an optional data unit. Parameters are typed with enumerations
' from the Enumerations namespace rather than raw integers, so callers name axes, edges, locations
' and tool kinds instead of passing bare numbers.
Option Strict Off
Option Explicit On 
Imports Lorvelio.CLCMDAPI.Enumerations
Imports System.Runtime.InteropServices
Namespace CommandAPI

#Region " IP300LSPCommand Interface"

    Friend Interface IP300LSPCommand
        'Member of LCMDAPI.dll
        Sub Lock()
        Sub Unlock()
        ''' <summary>
        ''' The two overloads are told apart by argument count and type: the tool form needs five
        ''' arguments before the optional unit, the index form four. The third argument is a
        ''' ToolEdgeEnum in one and the Double value in the other. The intDataUnit default of 0
        ''' equals DataUnitEnum.Unit_mm.
        ''' </summary>
        Sub SetToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0)
        Sub SetToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0)
        Sub AddToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0)
        Sub AddToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0)
        Sub CalToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0)
        Sub CalToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0)
        ''' <summary>
        ''' ToolLocationEnum numbers A_Turret and B_Turret as 1 and 2, while TurretEnum uses 5 and
        ''' 6, so casting a TurretEnum straight into this parameter would name a different location.
        ''' </summary>
        Sub AttachTool(ByVal intToolNo As Integer, ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum)
        Sub DetachTool(ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum)
        Sub DeleteTool(ByVal intToolNo As Integer)
        Sub DeleteToolEdge(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum)
        Sub DeleteToolCuttingPosition(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum)
        ''' <summary>
        ''' SettingToolKindEnum and SettingToolSizeEnum are Short-based, unlike the Integer-based
        ''' spindle and base-position enums beside them. RegisterToolEdge and
        ''' RegisterToolCuttingPosition repeat the spindle, base setting and angle parameters for a
        ''' single edge or cutting position of an existing tool number.
        ''' </summary>
        Sub RegisterTool(ByVal intToolNo As Integer, ByVal intTargetNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double, ByVal enToolLocation As ToolLocationEnum)
        Sub RegisterToolEdge(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double)
        Sub RegisterToolCuttingPosition(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double)
    End Interface

#End Region

End Namespace
