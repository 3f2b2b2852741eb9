' Defines the named codes that the command classes and their interfaces take as parameters and
' then map or pass on to the underlying command object. Some enumerations repeat one set of values
' under another name, such as the two axis-index enums and the spindle subsystems. Others reuse
' member names with different numbers, such as turrets, tool sizes and tool kinds. Conversions
' between such types must therefore go by name and not by a plain cast. Members declared Friend
' are for use inside this assembly only.
Option Explicit On 
Imports System
Imports System.Runtime.InteropServices

Namespace Enumerations
#Region " Visual Basic Enumerations "

    Public Enum BaseCuttingPositionSettingEnum As Integer
        None = 0
        Base = 1
        Vertical = 2
        Base_A = 3
        Base_B = 4
        Vertical_A = 5
        Vertical_B = 6
    End Enum

    Public Enum BasicPositionSpindleEnum As Integer
        None = 0
        Spindle_1 = 1
        Spindle_2 = 2
        Spindle_12 = 3
    End Enum

    ''' <summary>
    ''' Apart from None, every value is a distinct single bit (1, 2, 4 … 32), so values can be
    ''' combined with Or and tested with And. For example, P300L Or P300M gives 40.
    ''' </summary>
    Public Enum ControlTypeEnum As Integer
        None = 0
        P100 = 1
        P200 = 2
        P300SLP = 4
        P300L = 8
        P300SMP = 16
        P300M = 32
    End Enum

    Public Enum CuttingPositionEnum As Integer
        PrincipalAxis1_BaseA = 0
        PrincipalAxis1_BaseB = 1
        PrincipalAxis1_VerticalA = 2
        PrincipalAxis1_VerticalB = 3
        PrincipalAxis2_BaseA = 4
        PrincipalAxis2_BaseB = 5
        PrincipalAxis2_VerticalA = 6
        PrincipalAxis2_VerticalB = 7
    End Enum

    Public Enum DataUnitEnum As Integer
        Unit_mm = 0
        Unit_Inch = 1
        ''' <summary>
        ''' Metric and Inch are aliases that share the values 0 and 1, so [Enum].GetName or ToString
        ''' on such a value may return either name. Code that compares names instead of values can
        ''' therefore miss a match.
        ''' </summary>
        Metric = Unit_mm
        Inch = Unit_Inch
    End Enum

    Public Enum EnlargeScaleFrameEnum As Integer
        Enlarge = 1
        Reduce = 2
    End Enum

    Public Enum EnlargeScaleFrameShiftEnum As Integer
        Right = 1
        Left = 2
        Up = 3
        Down = 4
    End Enum

    ''' <summary>
    ''' FeatureSetEnum and FunctionIndexEnum share None and EightDigitsToolID at 0 and 1 but differ
    ''' at 2, so a cast from one to the other changes the meaning of 2.
    ''' </summary>
    Friend Enum FeatureSetEnum As Integer
        None = 0
        EightDigitsToolID = 1
        UserAlarm = 2
    End Enum

    Friend Enum FunctionIndexEnum As Integer
        None = 0
        EightDigitsToolID = 1
        CurrentAlarm = 2
    End Enum

    Public Enum GraphModeEnum As Integer
        Standard = 0
        Enlarge = 1
    End Enum

    ''' <summary>
    ''' OffsetAxisIndexEnum and ToolOffsetAxisIndexEnum below carry identical values, with YI at 5
    ''' rather than 2. This enum keeps only X and Z, so casting a YI value of 5 into it yields an
    ''' unnamed value.
    ''' </summary>
    Public Enum OffsetAxisIndex2Enum As Integer
        X_Axis = 0
        Z_Axis = 1
    End Enum

    Public Enum OffsetAxisIndexEnum As Integer
        X_Axis = 0
        Z_Axis = 1
        YI_Axis = 5
    End Enum

    Friend Enum OffsetTypeEnum As Integer
        ToolOffset = 1
        NoseRadiusCompensation = 2
        ToolWear = 3
    End Enum

    ''' <summary>
    ''' CViews.ChangeScreen converts each of these six members into its own panel byte through a
    ''' Select Case. Any other integer cast to this type reaches its Case Else and is rejected there
    ''' with an error, so a new member also needs a new Case.
    ''' </summary>
    Public Enum PanelGroupEnum As Integer
        OperationMode = 0
        ProgramMode = 1
        ParameterMode = 2
        ZeroSetMode = 3
        ToolDataSettingMode = 4
        MacManMode = 5
    End Enum

    Public Enum ReturnMagazineEnum As Integer
        MG1 = 0
        MG2 = 1
    End Enum

    Public Enum SensorDirectionEnum As Integer
        PositiveDirection = 1
        NegativeDirection = 2
    End Enum

    ''' <summary>
    ''' Both tool enums here use Short as their underlying type, so CInt or CShort is needed when
    ''' exchanging them with Integer-based enums. Their numbering starts at 1, with no zero member.
    ''' </summary>
    Public Enum SettingToolKindEnum As Short
        DummyTool = 1
        L_Tool = 2
        M_Tool = 3
        SensorTool = 4
        EndMill = 5
        DrillReamer = 6
        Reamer = 7
        Tap = 8
    End Enum

    ''' <summary>
    ''' The same size names carry different numbers in ToolIDSettingToolSizeEnum further down, for
    ''' example E_Tool is 3 here and 1 there.
    ''' </summary>
    Public Enum SettingToolSizeEnum As Short
        SL_Tool = 1
        H_Tool = 2
        E_Tool = 3
        B_Tool = 4
        BR_Tool = 5
        Standard = 6
        Plus25 = 7
        Minus25 = 8
        Minus50 = 9
        Minus75 = 10
        Minus100 = 11
        Plus50 = 12
    End Enum

    Friend Enum SpindleSideEnum As Integer
        Right_Spindle = 0
        Left_Spindle = 1
    End Enum

    ''' <summary>
    ''' Sets the Subsystem ID. It connects with the Soft Switch.
    ''' </summary>
    Public Enum SubSystemEnum As Integer
        ''' <summary>
        ''' NC_RUN_3 and NC_PANEL_3 are separate members rather than an Or of their parts. NC_RUN_1
        ''' Or NC_RUN_2 is 1 Or 2 = 3, which is NC_PANEL, so the combined members must be used by
        ''' name.
        ''' </summary>
        NC_RUN = 0      '/* Monitor QC or NC-Screen Display */
        NC_RUN_1 = 1      'SELECT_NC_RUN1(0x01)/* Monitor QC or NC-Screen Display for QC_1 */
        NC_RUN_2 = 2      'SELECT_NC_RUN2(0x10)/* Monitor QC or NC-Screen Display for QC_2 */
        NC_PANEL = 3      'SELECT_NC_PANEL(0x02)/* Panel Group or NC-Screen Operation */
        NC_PANEL_1 = 4      ' SELECT_NC_PANEL1(0x03)/* Panel Group or NC-Screen Operation for QC_1 */
        NC_PANEL_2 = 5      'SELECT_NC_PANEL2(0x20)/* Panel Group or NC-Screen Operation for QC_2 */
        NC_AL = 6      'SELECT_NC_AL(0x85)/* Spindle Motor */
        NC_AR = 7      'SELECT_NC_AR(0x86)/* Spindle Motor */
        NC_BL = 8      'SELECT_NC_BL(0x87)/* Spindle Motor */
        NC_BR = 9      'SELECT_NC_BR(0x88)/* Spindle Motor */
        NC_2AL = 10     'SELECT_NC_2AL(0x90)/* Synchronous Operation Spindle Motor */
        NC_RUN_3 = 11     'SELECT_NC_RUN3(NC_RUN_1|NC_RUN_2)/* Monitor QC or NC-Screen Display for QC_1 & QC_2 */
        NC_PANEL_3 = 12     'SELECT_NC_PANEL3(NC_PANEL_1|NC_PANEL_2)/* Panel Group or NC-Screen Operation for QC_1 & QC_2 */
        '/** Subsystem control for NCB of Lathe-M Option(Lathe-M systems with MSP, Only available in M300) */
        NC_CL = 13     'SELECT_NC_CL(0x95)/*  Spindle Motor */
        NC_CR = 14     'SELECT_NC_CR(0x96)/*  Spindle Motor */
    End Enum

    ''' <summary>
    ''' Positions run 1 to 20 with no zero member, whereas CuttingPositionEnum above runs 0 to 7, so
    ''' the two cannot be exchanged by cast.
    ''' </summary>
    Public Enum ToolCuttingPositionEnum As Integer
        CuttingPosition_1 = 1
        CuttingPosition_2 = 2
        CuttingPosition_3 = 3
        CuttingPosition_4 = 4
        CuttingPosition_5 = 5
        CuttingPosition_6 = 6
        CuttingPosition_7 = 7
        CuttingPosition_8 = 8
        CuttingPosition_9 = 9
        CuttingPosition_10 = 10
        CuttingPosition_11 = 11
        CuttingPosition_12 = 12
        CuttingPosition_13 = 13
        CuttingPosition_14 = 14
        CuttingPosition_15 = 15
        CuttingPosition_16 = 16
        CuttingPosition_17 = 17
        CuttingPosition_18 = 18
        CuttingPosition_19 = 19
        CuttingPosition_20 = 20
    End Enum

    ''' <summary>
    ''' None (0) plus twelve edges; parameters of this type accept None as a value, so methods
    ''' receiving it see 0 unless the caller picks an edge.
    ''' </summary>
    Public Enum ToolEdgeEnum As Integer
        None = 0
        ToolEdge_01 = 1
        ToolEdge_02 = 2
        ToolEdge_03 = 3
        ToolEdge_04 = 4
        ToolEdge_05 = 5
        ToolEdge_06 = 6
        ToolEdge_07 = 7
        ToolEdge_08 = 8
        ToolEdge_09 = 9
        ToolEdge_10 = 10
        ToolEdge_11 = 11
        ToolEdge_12 = 12
    End Enum

    Friend Enum ToolIDOAddSubtractConstantTypeEnum As Integer
        Adding = 0
        Subtracting = 1
    End Enum

    Friend Enum ToolIDOffsetTypeEnum As Integer
        ToolOffset_1 = 0
        NoseRadiusCompensation_1 = 1
        ToolWear_1 = 2
        ToolOffset_2 = 3
        NoseRadiusCompensation_2 = 4
        ToolWear_2 = 5
    End Enum

    ''' <summary>
    ''' Numbering starts at 0 here, while SettingToolKindEnum starts at 1 for the same names, for
    ''' example L_Tool is 1 here and 2 there. [Long] is bracketed because Long is a Visual Basic
    ''' keyword.
    ''' </summary>
    Public Enum ToolIDSettingToolKindEnum As Short
        M_Tool = 0
        L_Tool = 1
        SensorTool = 2
        DummyTool = 3
        MultiPoint = 4
        Off = 5
        Standard = 6
        [Long] = 7
    End Enum

    Public Enum ToolIDSettingToolSizeEnum As Short
        None = 0
        E_Tool = 1
        BR_Tool = 3
        B_Tool = 4
        SL_Tool = 5
        Off = 6
        Minus25 = 7
        Minus50 = 8
        Minus75 = 9
        Minus100 = 10
    End Enum

    Public Enum ToolLocationEnum As Integer
        A_Turret = 1
        B_Turret = 2
        C_Turret = 3
        Magazine = 4
        H1_Turret = 5
        A2_Turret = 6
    End Enum

    Public Enum ToolOffsetAxisIndexEnum As Integer
        X_Axis = 0
        Z_Axis = 1
        YI_Axis = 5
    End Enum

    ''' <summary>
    ''' Each member equals the same-named SubSystemEnum member (6 to 10, 13, 14), so a CType between
    ''' the two types keeps the subsystem. SubSystemEnum values 0 to 5, 11 and 12 have no
    ''' counterpart here.
    ''' </summary>
    Public Enum ToolSubSystemEnum As Integer
        NC_AL = 6
        NC_AR = 7
        NC_BL = 8
        NC_BR = 9
        NC_2AL = 10
        NC_CL = 13
        NC_CR = 14
    End Enum

    Public Enum TurretEnum As Integer
        A_Turret = 5
        B_Turret = 6
    End Enum

    ''' <summary>
    ''' The values are 0, 1, 2 and 4, skipping 3, so TurretKind_4 cannot be reached by adding one to
    ''' TurretKind_3.
    ''' </summary>
    Public Enum TurretKindSettingEnum As Integer
        TurretKind_1 = 0
        TurretKind_2 = 1
        TurretKind_3 = 2
        TurretKind_4 = 4
    End Enum

    Public Enum TurretStationEnum As Integer
        TurretStationNo1 = 1
        TurretStationNo2 = 2
        TurretStationNo3 = 3
        TurretStationNo4 = 4
    End Enum

    Public Enum UserAlarmEnum As Integer
        D = 1
        C = 2
        B = 3
    End Enum

    Public Enum UserAlarmSubSystemEnum As Integer
        All = 0
        Machine_1 = 1
        Machine_2 = 2
        Loader_1 = 3
        Loader_2 = 4
    End Enum

    Public Enum ValidateLevelEnum As Integer
        Exact = 0
        SameOrHigher = 1
        SameOrLower = 2
        All = 3
        Higher = 4
        Lower = 5
    End Enum

#End Region

End Namespace
