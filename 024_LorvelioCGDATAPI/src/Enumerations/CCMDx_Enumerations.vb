Imports System

Namespace Enumerations

    ' Define the data unit (mm, inch)
    Public Enum DataUnitEnum
        ''' <summary>
        ''' Unit_Inch takes the value 1 by implicit numbering.
        ''' </summary>
        Unit_mm = 0
        Unit_Inch
        Metric = Unit_mm
        Inch = Unit_Inch
    End Enum

    ' Define the type of value that are used to specify if program block is running or not
    Public Enum ExecutionModeEnum
        NotRun = 0
        Running
        CutAndFeed = Running
    End Enum

    ''' <summary>
    ''' Members after the first are numbered implicitly, so inserting or reordering one shifts every
    ''' later value. As listed, WorkpieceMasterWork is 38.
    ''' </summary>
    Friend Enum DataRangeEnum
        AddNoseRCompensation = 0
        SetNoseRCompensation
        GetNoseRCompensation
        SetToolOffset
        GetToolOffset
        AddToolOffset
        BaseWorkpieceOffset
        SetReferenceToolOffset
        SetReferenceToolOffset_BTurret
        WorkpieceOffset
        AddToolWearOffset
        ToolWearOffset
        BallScrewDataPoint
        BallScrewLimit
        BallScrewInterval
        BallScrewLimitBAxis
        BallScrewIntervalBAxis
        BallScrewStartPosition
        UserParameterLimit
        DroopDataLimit
        DroopDataLimitY
        ChuckGrippingDiameter
        ChuckGrippingFace
        ChuckJaw
        Chuck2Jaw
        SecondChuckZeroOffset
        TailStock
        TailStockSpindlePosition
        BAxisTurretOffset
        BAxisTurretOffset_YI
        TurretOffset
        TurretOffset_YI
        ToolLife_Wear
        SetGroupNo
        ToolAdjustment_P300S
        MultiWorkpieceOffset
        WorkLocatorOffset
        WorkpieceCompensationMeasure
        WorkpieceMasterWork
        TOOL_OFFSET_COMMON
        TOOL_OFFSET_SPECIFIED
        TOOL_OFFSET_ABSOLUTE
        TOOL_POSITIVE
        TOOL_POSITIVE_NEGATIVE
    End Enum

    ''' <summary>
    ''' Values are bit positions, not masks: Bit_3 is 3, and its mask is 1 &lt;&lt; 3 = 8. Only
    ''' positions 0 to 15 of a 16-bit word are named.
    ''' </summary>
    Public Enum BitsEnum
        Bit_0 = 0
        Bit_1
        Bit_2
        Bit_3
        Bit_4
        Bit_5
        Bit_6
        Bit_7
        Bit_8
        Bit_9
        Bit_10
        Bit_11
        Bit_12
        Bit_13
        Bit_14
        Bit_15
        Bit0 = Bit_0 : Bit1 = Bit_1 : Bit2 = Bit_2 : Bit3 = Bit_3 : Bit4 = Bit_4 : Bit5 = Bit_5 : Bit6 = Bit_6 : Bit7 = Bit_7
        Bit8 = Bit_8 : Bit9 = Bit_9 : Bit10 = Bit_10 : Bit11 = Bit_11 : Bit12 = Bit_12 : Bit13 = Bit_13 : Bit14 = Bit_14 : Bit15 = Bit_15
    End Enum

    ' Define the type of feedrate
    Public Enum FeedrateTypeEnum
        PerMinute = 0
        PerRevolution
    End Enum

    ' Define the NC Status
    Public Enum NCStatusEnum
        ''' <summary>
        ''' Alarm is 0, so an unset NCStatusEnum reads as Alarm.
        ''' </summary>
        Alarm = 0
        Limit
        SlideHold
        STM
        Run
        ProgramStop
        TurretSelection
    End Enum

    ''' <summary>
    ''' Implicit numbering runs from 0 to 11 (AlarmOnTime). Adding members only at the end keeps the
    ''' existing values unchanged.
    ''' </summary>
    Public Enum OperatingReportDataEnum
        OperatingTime = 0
        RunningTime
        CuttingTime
        NonOperatingTime
        InProcessSetupTime
        NoOperatorTime
        PartWaitingTime
        MaintenanceTime
        OtherTime
        SpindleRunTime
        ExternalInputTime
        AlarmOnTime
        ACTUAL_CUTTING
        IDLE_RUNNING
        PROGRAM_CYCLE
        AUTO_STOP_DOWN_TIME
        ALARM_STOP
        EMERGENCY_STOP
        COOLANT
        AUTO_X
        NONE_AUTO
        TOTAL_OPERATION_TIME
        TOTAL_DOWN_TIME
        HAND
        ZERO_ONE_100
    End Enum

    Public Enum OperationModeEnum
        Auto = 0
        MDI
        Manual
        Automatic = Auto : Hand = Manual : Jog = MDI
    End Enum

    ''' <summary>
    ''' BA_Axis jumps to 18. Integers 2 to 17 still convert to this type without error but have no
    ''' name.
    ''' </summary>
    Public Enum AxisIndexEnum
        X_Axis = 0
        Z_Axis = 1
        BA_Axis = 18
    End Enum

    ''' <summary>
    ''' X_Axis and Z_Axis have the same values as in AxisIndexEnum, so a cast between the two keeps
    ''' them.
    ''' </summary>
    Public Enum AxisIndex2Enum
        X_Axis = 0
        Z_Axis = 1
    End Enum

    ''' <summary>
    ''' Defines value that are used for Hour Meters.
    ''' </summary>
    Public Enum HourMeterEnum

        ''' <summary>
        ''' Specifies a value that represents the length of time that NC power has been on.
        ''' </summary>
        PowerOnTime = 0

        ''' <summary>
        ''' Specifies a value that represents the length of time that NC program has been running.
        ''' </summary>
        NCRunningTime

        ''' <summary>
        ''' Specifies a value that represents the length of time that spindle has been run.
        ''' </summary>
        SpindleRevolutionTime

        ''' <summary>
        ''' Specifies a value that represents the length of time that grinding cycle has been running.
        ''' </summary>
        GrindingTime

        ''' <summary>
        ''' Specifies a value that represents the length of time that dressing cycle has been running.
        ''' </summary>
        DressingTime
    End Enum

    ''' <summary>
    ''' Because None is -1, 0 stays Bit, and an unset field reads as Bit rather than None.
    ''' </summary>
    Public Enum IOAddressSizeEnum
        None = -1
        Bit = 0
        Word
        DWord
    End Enum

    ''' <summary>
    ''' An unset IOTypeEnum is 0, which reads as Input rather than None.
    ''' </summary>
    Public Enum IOTypeEnum
        None = -1
        Input = 0
        Output
    End Enum

    ' Define the logging level
    Public Enum LoggingLevelEnum
        ''' <summary>
        ''' Starts at 1 (logSet 2, logGet 3, logAll 4), so an unset LoggingLevelEnum is 0 and
        ''' matches no member.
        ''' </summary>
        logException = 1
        logSet
        logGet
        logAll
        logData
        logDebug
    End Enum

    ''' <summary>
    ''' Zero-based: MCodes_Line1 is 0 and MCodes_Line3 is 2.
    ''' </summary>
    Public Enum MCodesEnum
        MCodes_Line1 = 0
        MCodes_Line2
        MCodes_Line3
    End Enum

    ''' <summary>
    ''' OFF is 0, so an unset state reads as OFF.
    ''' </summary>
    Public Enum OnOffStateEnum
        [OFF] = 0
        [ON]
    End Enum

    ' Define the running state of a program
    Public Enum ProgramRunningStateEnum
        NotRun = 0
        Executing
    End Enum

    ''' <summary>
    ''' The order is not by strictness: Higher (4) and Lower (5) come after All (3), so compare by
    ''' member rather than by numeric range.
    ''' </summary>
    Public Enum ValidateLevelEnum
        Exact = 0
        SameOrHigher
        SameOrLower
        All
        Higher
        Lower
        Equal
        LessThan
        GreaterThan
        AndTo
    End Enum

    Public Enum WheelAxisIndexEnum
        U_Axis = 0
        W_Axis
    End Enum

    ''' <summary>
    ''' With no explicit start, MeasureLoad is 0 and PPCLoad is 4.
    ''' </summary>
    Public Enum WheelLoadEnum
        ''' <summary>
        ''' Specifies a value that represents the Measuring Load.
        ''' </summary>
        MeasureLoad

        ''' <summary>
        ''' Specifies a value that represents the Effect Load.
        ''' </summary>
        EffectLoad

        ''' <summary>
        ''' Specifies a value that represents the GAP Load.
        ''' </summary>
        GAPLoad

        ''' <summary>
        ''' Specifies a value that represents the OL Load.
        ''' </summary>
        OLLoad

        ''' <summary>
        ''' Specifies a value that represents the PPC Load.
        ''' </summary>
        PPCLoad

        ' Read from the same data numbers as the loads above (13018 to 13022).
        LoadToSpeedRate = MeasureLoad
        SpindleLoadMonitor = EffectLoad
        OscillationGrindingRate = GAPLoad
        TouchSpindleLoadMonitor = OLLoad
        TouchOutputValueOfOscillationLoad = PPCLoad
    End Enum

    Public Enum ProgramCycleEnum

        ''' <summary>
        ''' Specifies a value that represents the Grinding Cycle in the Workpiece Dimensional Offset.
        ''' </summary>
        GrindingCycle = 0

        ''' <summary>
        ''' Specifies a value that represents the Dressing Cycle in the Grinding Wheel Dimensional Offset.
        ''' </summary>
        DressingCycle

        ''' <summary>
        ''' Specifies a value that represents the Truing Cycle in the Grinding Wheel Dimensional Offset.
        ''' </summary>
        TruingCycle
    End Enum

    ''' <summary>
    ''' Starts at 1 (PlaneWheel 2, AngleWheel 3), so an unset value is 0 and matches no member.
    ''' </summary>
    Public Enum WheelTypeEnum
        InternalGrindingWheel = 1
        PlaneWheel
        AngleWheel
    End Enum

    ''' <summary>
    ''' Zero-based: CounterA is 0 and CounterD is 3.
    ''' </summary>
    Public Enum WorkpieceCounterEnum
        CounterA
        CounterB
        CounterC
        CounterD
        ' The four counter selectors the workpiece counter calls accept.
        _WORKPIECE_COUNTER_RESET_1 = CounterA
        _WORKPIECE_COUNTER_SET_1 = CounterB
        _WORKPIECE_COUNTER_RESET_2 = CounterC
        _WORKPIECE_COUNTER_SET_2 = CounterD
        A = CounterA : B = CounterB : C = CounterC : D = CounterD
    End Enum

    ''' <summary>
    ''' Specifies the Operating Report Period Index
    ''' </summary>
    Public Enum ReportPeriodEnum

        ''' <summary>
        ''' Specifies a value that represents the Today's Operating Report.
        ''' </summary>
        TodayReport = 0
        ''' <summary>
        ''' Specifies a value that represents the Operating Report before today.
        ''' </summary>
        PreviousDayReport

        ''' <summary>
        ''' Specifies a value that represents the Operating Report at the SPECIFIED period
        ''' </summary>
        PeriodReport

        ' Today, previous and period machining reports (2097, 2098, 2099).
        enPeriodThisReadOnly = TodayReport
        enPeriodTenPartsReadOnly = PreviousDayReport
        enPeriodThisAndPreviousReadOnly = PeriodReport
    End Enum


    ''' <summary>
    ''' The control type.
    ''' </summary>            
    Public Enum ControlTypeEnum As Integer

        ''' <summary>
        ''' Each value is a distinct power of two, so controls can be combined with Or (P300L Or
        ''' P300M = 40) and tested with And. Without the Flags attribute, ToString of a combination
        ''' gives the number, not the names.
        ''' </summary>
        None = 0

        P100 = 1

        P200 = 2

        P300SLP = 4

        P300L = 8

        P300SMP = 16

        P300M = 32

        P300G = 64

    End Enum

    ''' <summary>
    ''' Unlike AxisIndexEnum, Z_Axis here is 2, because Y_Axis takes 1.
    ''' </summary>
    Public Enum LoaderAxisIndexEnum

        ''' <summary>
        ''' Specifies a value that represents X_Axis.
        ''' </summary>
        X_Axis = 0

        ''' <summary>
        ''' Specifies a value that represents Y_Axis.
        ''' </summary>
        Y_Axis

        ''' <summary>
        ''' Specifies a value that represents Z_Axis.
        ''' </summary>
        Z_Axis
    End Enum

    ''' <summary>
    ''' The Error Level Enumeration.
    ''' </summary>            
    Friend Enum ErrorLevelEnum

        ''' <summary>
        ''' Specifies a value that represents that there is no error.
        ''' </summary>
        NoError = 0

        ''' <summary>
        ''' Specifies a value that represents major error.
        ''' </summary>
        MajorError

        ''' <summary>
        ''' Specifies a value that represents Fatal error.
        ''' </summary>
        FatalError
    End Enum

    ''' <summary>
    ''' The Subsystem Name.
    ''' </summary>
    Friend Enum SubSystemEnum

        ''' <summary>
        ''' Represents NC_RUN subsystem for normal mode.
        ''' </summary>
        NC_RUN = 0

        ''' <summary>
        ''' Represents NC_RUN_1 subsystem.
        ''' </summary>
        NC_RUN_1

        ''' <summary>
        ''' Represents NC_PANEL subsystem.
        ''' </summary>
        NC_PANEL = 3

        ''' <summary>
        ''' Represents NC_PANEL_1 subsystem.
        ''' </summary>
        NC_PANEL_1

        ''' <summary>
        ''' Represents NC_AL (=6) subsystem.
        ''' </summary>
        NC_AL = 6

        ''' <summary>
        ''' Represents NC_AR (=7) subsystem.
        ''' </summary>
        NC_AR

        ' The classes' physical subsystem, index 6.
        Default_Path = NC_AL
        L = NC_AL
        OSP = NC_AL
        SubSystem4 = NC_AL
        Wheel = NC_AL
    End Enum
    ''' <summary>
    ''' The loader subsystem name.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum LoaderSubSystemEnum

        ''' <summary>
        ''' Represents NC_LOADER_PANEL (=16) subsystem.
        ''' </summary>
        NC_LOADER_PANEL = 16

        ''' <summary>
        ''' Represents NC_LOADER_1 (= 17) subsystem.
        ''' </summary>
        NC_LOADER_1
    End Enum

    ''' <summary>
    ''' The Offset Type Enumeration
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum OffsetTypeEnum

        ''' <summary>
        ''' Specifies a value that represents the Tool Offset Value.
        ''' </summary>
        ToolOffset = 1

        ''' <summary>
        ''' Specifies a value that represents the Nose R Compensation Offset Value.
        ''' </summary>
        NoseRadiusCompensation

        ''' <summary>
        ''' Specifies a value that represents the Tool Wear Offset Value.
        ''' </summary>
        ToolWear
    End Enum

    ' Define the type of value that are used to define the type of measurement for Axis
    Public Enum AxisCoordinateEnum
        WorkCoordinate = 0
        Wheel_Coordinate
    End Enum

    ''' <summary>
    ''' None is 0, so an unset value selects no feature.
    ''' </summary>
    Friend Enum FeatureSetEnum
        None = 0
        EightDigitsToolID
        UserAlarm
    End Enum

    ''' <summary>
    ''' The Type used for API
    ''' </summary>
    Friend Enum ApiTypeEnum
        ''' <summary>
        ''' The API defined for THINC system.
        ''' </summary>
        THINC_API = 0
        ''' <summary>
        ''' The API defined for OSPP system.
        ''' </summary>
        OSP_API = 1
        ''' <summary>
        ''' The all of the APIs.
        ''' </summary>
        ALL_API = 2
    End Enum

    ' Return codes of the I/O label look-ups (0 is success).
    Friend Enum IO_Error
        IO_DATAFILE_NOT_EXIST1 = -1
        IO_DATAFILE_NOT_EXIST2 = -2
        IO_INTERNALLABEL_INCORRECT = -3
        IO_LABEL_NOT_EXIST = -4
    End Enum

    ' Spec code address index (1 to 32) and bit (0 to 7) of the micron option.
    Friend Enum SpecCategoryEnum
        SpecOption = 1
    End Enum

    Friend Enum SpecSystemEnum
        Micron = 0
    End Enum

    ' Workpiece data keys.
    Friend Enum UnitGenericKeyEnum
        _ZEROSHIFT_STD = WORKPIECE_ZERO_OFFSET_MAJOR_INDEX
        _ZEROSHIFT_USER = WORKPIECE_ZERO_SHIFT_MAJOR_INDEX
        _WORK_COUNTER = WORKPIECE_COUNTER_COUNT_MAJOR_INDEX
        _WORK_COUNTER_SET = WORKPIECE_COUNTER_SET_MAJOR_INDEX
        _MASTER_WORK = WORKPIECE_MASTER_WORK_MAJOR_INDEX
        _WORKPIECE_COMPENSATION = WORKPIECE_COMPENSATION_MEASURE_MAJOR_INDEX
        _STOPPER_OFFSET_NEG = WORKPIECE_LOCATOR_NEGATIVE_SIDE_END_FACE_MAJOR_INDEX
        _STOPPER_OFFSET_POS = WORKPIECE_LOCATOR_POSITIVE_SIDE_END_FACE_MAJOR_INDEX
    End Enum

    Friend Enum UnitData1Enum
        _OFFSET
    End Enum

    ' Operation history items, today and previous day.
    Friend Enum PLCDataIndexEnum
        MACMANAGER_OPERATION_HISTORY_TODAY_ACTUAL_CUTTING
        MACMANAGER_OPERATION_HISTORY_TODAY_IDLE_RUNNING
        MACMANAGER_OPERATION_HISTORY_TODAY_PROJECTION_ERROR_STOP
        MACMANAGER_OPERATION_HISTORY_TODAY_AUTO_STOP_DOWN_TIME
        MACMANAGER_OPERATION_HISTORY_TODAY_ALARM_STOP
        MACMANAGER_OPERATION_HISTORY_TODAY_EMERGENCY_STOP
        MACMANAGER_OPERATION_HISTORY_TODAY_COOLANT
        MACMANAGER_OPERATION_HISTORY_TODAY_AUTO_X
        MACMANAGER_OPERATION_HISTORY_TODAY_NONE_AUTO
        MACMANAGER_OPERATION_HISTORY_TODAY_TOTAL_OPERATION_TIME
        MACMANAGER_OPERATION_HISTORY_TODAY_TOTAL_DOWN_TIME
        MACMANAGER_OPERATION_HISTORY_TODAY_HAND
        MACMANAGER_OPERATION_HISTORY_TODAY_ZERO_TO_ONE_HUNDREDR_PERCENT_EXCLUDING_WARNING_STOP
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ACTUAL_CUTTING
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_IDLE_RUNNING
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_PROJECTION_ERROR_STOP
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_AUTO_STOP_DOWN_TIME
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ALARM_STOP
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_EMERGENCY_STOP
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_COOLANT
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_AUTO_X
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_NONE_AUTO
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_TOTAL_OPERATION_TIME
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_TOTAL_DOWN_TIME
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_HAND
        MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ZERO_TO_ONE_HUNDREDR_PERCENT_EXCLUDING_WARNING_STOP
    End Enum
End Namespace
