using System;

namespace Lorvelio.CLDATAPI.Enumerations
{
    public enum ATCTypeEnum
    {
        RandomATCType = 0,

        FixedAddressATC = 1
    }

    public enum AllAxisIndexEnum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        /// <summary>
        /// YI, ZI and YS take 5, 6 and 7 implicitly, and XIR restarts at 15, so BA_Axis becomes 18.
        /// </summary>
        XI_Axis=4,
        YI_Axis,
        ZI_Axis,
        YS_Axis,
        XIR_Axis=15,
        YIR_Axis,
        ZIR_Axis,
        BA_Axis,
        RT=8,
        SUB_RT_01,
        SUB_RT_02,
        SUB_RT_03,
        SUB_RT_04,
        SUB_RT_05,
        SUB_RT_06,
        SUB_RT_07=19,
        SUB_RT_08
    }

    /// <summary>
    /// The values match AllAxisIndexEnum for the same axis names, so casting between the enums
    /// keeps the axis.
    /// </summary>
    public enum AxisIndex1Enum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        XI_Axis=4,
        YI_Axis,
        ZI_Axis,
        XIR_Axis=15,
        YIR_Axis,
        ZIR_Axis,
        BA_Axis,
        SUB_RT=8,
        SUB_RT_01,
        SUB_RT_02,
        SUB_RT_03,
        SUB_RT_04,
        SUB_RT_05,
        SUB_RT_06,
        SUB_RT_07=19,
        SUB_RT_08
    }

    public enum AxisIndex2Enum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        YS_Axis=7
    }

    public enum AxisIndex4Enum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        YI_Axis=5,
        YS_Axis=7,
        BA_Axis=18
    }

    public enum AxisIndex6Enum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        XI_Axis=4,
        YI_Axis=5,
        ZI_Axis=6,
        BA_Axis=18
    }

    public enum AxisIndex3Enum
    {
        X_Axis=0,
        Z_Axis=1,
        W_Axis=3,
        YS_Axis=7,
    }

    public enum AxisIndex5Enum
    {
        X_Axis=0,
        Z_Axis=1,
        W_Axis=3,
        YI_Axis=5,
        YS_Axis=7
    }

    public enum AxisIndex7Enum
    {
        X_Axis=0,
        Z_Axis=1,
        C_Axis=2,
        W_Axis=3,
        YI_Axis=5,
        YS_Axis=7
    }

    public enum AxisTypeEnum
    {
        Linear = 0,

        Rotary = 1,
    }

    /// <summary>
    /// Represents value of B-Axis Cutting position.
    /// </summary>
    public enum BAxisCuttingPositionEnum
    {
        /// <summary>
        /// Base position
        /// </summary>
        BasePosition = 0,

        /// <summary>
        /// Vertical position seletced
        /// </summary>
        VerticalPosition = 1
    }

    /// <summary>
    /// Represents value of B-Axis Turret Offset Position.
    /// </summary>
    public enum BAxisTurretOffsetPositionEnum
    {
        /// <summary>
        /// Base position
        /// </summary>
        BasePosition = 0,

        /// <summary>
        /// Vertical position selected
        /// </summary>
        VerticalPosition = 1,

        /// <summary>
        /// Base position seletced for spindle 2
        /// </summary>
        BasePositionSecondSpindle = 2
    }

    /// <summary>
    /// Represents values for Bits.
    /// </summary>
    public enum BitsEnum
    {
        Bit_0 = 0,

        Bit_1 = 1,

        Bit_2 = 2,

        Bit_3 = 3,

        Bit_4 = 4,

        Bit_5 = 5,

        Bit_6 = 6,

        Bit_7 = 7,

        Bit_8 = 8,

        Bit_9 = 9,

        Bit_10 = 10,

        Bit_11 = 11,

        Bit_12 = 12,

        Bit_13 = 13,

        Bit_14 = 14,

        Bit_15 = 15,

        BIT15 = Bit_15,
        eBIT0 = Bit_0, eBIT1 = Bit_1, eBIT2 = Bit_2, eBIT3 = Bit_3, eBIT4 = Bit_4, eBIT5 = Bit_5, eBIT6 = Bit_6, eBIT7 = Bit_7,
        eBIT8 = Bit_8, eBIT9 = Bit_9, eBIT10 = Bit_10, eBIT11 = Bit_11, eBIT12 = Bit_12, eBIT13 = Bit_13, eBIT14 = Bit_14, eBIT15 = Bit_15
    }

    /// <summary>
    /// This enumeration hold charuck grip types.
    /// </summary>
    public enum ChuckGrippingEnum
    {
        OutsideDiameterGripping = 0,
        InsideDiameterGripping = 1
    }

    public enum ChuckIndexEnum
    {
        Chuck_1 = 0,
        Chuck_2 = 1
    }

    /// <summary>
    /// Holds which command feedrate
    /// </summary>
    public enum CommandFeedrateOrderEnum
    {
        CurrentCommand = 0,

        SecondCommand = 2,

        ThirdCommand = 4,

        FourthCommand = 6
    }

    /// <summary>
    /// this enumeration is used for bits and will be used by clients to get preogram control type
    /// </summary>
    [FlagsAttribute()]
    public enum ControlTypeEnum
    {
        P100 = 1,
        P200 = 2,
        P300SLP = 4,
        P300L = 8,
        P300SMP = 16,
        P300M = 32,
        P300G = 64,
        None = 0,
        P300M_P300MA_P300MB_P200MA_P200MB_P200MC = P300M,
        enP300L = P300L
    }

    /// <summary>
    /// Represents value of Cutting position.
    /// </summary>
    public enum CuttingPositionEnum
    {
        PrincipalAxis1_BaseA = 0,

        PrincipalAxis1_BaseB = 1,

        PrincipalAxis1_VerticalA = 2,

        PrincipalAxis1_VerticalB = 3,

        PrincipalAxis2_BaseA = 4,

        PrincipalAxis2_BaseB = 5,

        PrincipalAxis2_VerticalA = 6,

        PrincipalAxis2_VerticalB = 7
    }

    /// <summary>
    /// The enumeration holds data unit (Metric or Imperial)
    /// </summary>
    public enum DataUnitEnum
    {
        /// <summary>
        /// Using metric unit
        /// </summary>
        Unit_mm = 0,

        /// <summary>
        /// Using imperial unit
        /// </summary>
        Unit_Inch = 1,

        unitInch = Unit_Inch
    }

    /// <summary>
    /// The enumeration holds execute block type
    /// </summary>
    public enum ExecuteBlockTypeEnum
    {
        CurrentExecuteBlock = 0,

        NextExecuteBlock = 1
    }

    /// <summary>
    /// Various execution modes used for showing the mode.
    /// </summary>
    public enum ExecutionModeEnum
    {
        /// <summary>
        /// Program is not running
        /// </summary>
        NotRun = 0,

        /// <summary>
        /// Program is running
        /// </summary>
        Running = 1,

        AUTO = Running,
        eRUN = Running
    }

    internal enum ErrorCodeEnum
    {
        NOERROR = 0
    }

    internal enum FeatureSetEnum
    {
        None = 0,
        EightDigitsToolID = 1,
        UserTaskIOVariable = 2
    }

    /// <summary>
    /// The enumeration holds feedrate type
    /// </summary>
    public enum FeedrateTypeEnum
    {
        /// <summary>
        /// Feedrate is displayed per minute
        /// </summary>
        PerMinute = 0,

        /// <summary>
        /// Feedrate is displayed per revolution
        /// </summary>
        PerRevolution = 1
    }

    internal enum FunctionIndexEnum
    {
        None = 0,
        EightDigitsToolID = 1,
        CurrentAlarm = 2
    }

    public enum GroupToolLifeStatusEnum
    {
        OK = 0,
        NG = 1
    }
    /// <summary>
    /// Hour meter
    /// </summary>
    public enum HourMeterEnum
    {
        PowerOnTime = 0,

        NCRunningTime = 1,

        SpindleRevolutionTime = 2,

        CuttingTime = 3,

        ExternalInputTime = 4,
    }


    public enum IOAddressSizeEnum
    {
        /// <summary>
        /// None is -1, so it lies outside the valid 0-based range.
        /// </summary>
        Bit = 0,

        Word = 1,

        DWord = 2,

        None = -1
    }

    public enum IOTypeEnum
    {
        Input = 0,

		Output = 1,

		None = -1,

		OUTPUT = Output,
		eINPUT = Input,
		eOUTPUT = Output
		}

    /// <summary>
    /// Each call logs at one of these levels; the numbers rise from exception-only up to
    /// everything.
    /// </summary>
    public enum LoggingLevelEnum
    { 
        logNone=0,

        logException=1,

        logSet=2,

        logGet=3,

        logAll=4
    }
    public enum MCodesEnum
    {
        MCodes_Line1 = 0,

        MCodes_Line2 = 1,

        MCodes_Line3 = 2
    }

    public enum MSpindleEnum
    {
        M_Spindle_A_Turret = 0,

        M_Spindle_B_Turret = 1,

        M_Spindle_LeftMachine = 2,

        M_Spindle_RightMachine = 3,

        M_Spindle_C_Turret = 4
    }
    public enum MacManSubSystemEnum
    {        
        /// <summary>
        /// The implicit values are 0 to 2, and CurrentSubSystem comes first at 0.
        /// </summary>
        CurrentSubSystem,

        SubSystem_1,

        SubSystem_2 
    }

    public enum MachineSideEnum
    {
        RightSide = 0,
        LeftSide = 1,
        LH = LeftSide,
        eLATHE1 = RightSide,
        eLATHE2 = LeftSide
    }

    public enum MagazineEnum
    {
        NoMagazine = 0,

        SingleChainedMainMagazine = 1,

        MultiChainedMainMagazine = 2,

        SingleChainedMainMagazineWithSingleChainedSubMagazine = 3,

        MatrixMagazine = 4,

        DualChainedMagazine = 5
    }

    public enum MagazineTypeEnum
    {
        MainMagazine = 0,

        SubMagazine = 1
    }
        /// <summary>
        /// The order is 8, then 12, then 4 edges, so the underlying value is not the edge count;
        /// GetTool maps it to the count.
        /// </summary>
        public enum MultiEdgesAngleToolEnum
        {
            AngleToolWith_8Edges=0,
            
            AngleToolWith_12Edges=1,
            
            AngleToolWith_4Edges=2
        }

    /// <summary>
    /// GetTool accepts holder values 0 to 9 only, so adding members past Holder210 would make them
    /// fail there.
    /// </summary>
    public enum MultiEdgesAngleToolHolderEnum
    {
        Holder201=0,
        Holder202,
        Holder203,
        Holder204,
        Holder205,
        Holder206,
        Holder207,
        Holder208,
        Holder209,
        Holder210,

    }

    public enum NCStatusEnum
    {
        /// <summary>
        /// Alarm status 
        /// </summary>
        Alarm = 0,

        /// <summary>
        /// Limit status 
        /// </summary>
        Limit,

        /// <summary>
        /// Slide hold status 
        /// </summary>
        SlideHold,

        /// <summary>
        /// STM status 
        /// </summary>
        STM,

        /// <summary>
        /// Run status 
        /// </summary>
        Run,

        /// <summary>
        /// Program stop status 
        /// </summary>
        ProgramStop,
    }

    /// <summary>
    /// Represents reason of NonOperatingCondition.
    /// </summary>
    public enum NonOperatingConditionEnum
    {
        /// <summary>
        /// In Process of Setup
        /// </summary>
        InProcessSetup = 0,

        /// <summary>
        /// No Operator
        /// </summary>
        NoOperator = 1,

        /// <summary>
        /// Part Waiting
        /// </summary>
        PartWaiting = 2,
        
        /// <summary>
        /// Maintenance
        /// </summary>
        Maintenance = 3,
        
        /// <summary>
        /// Other
        /// </summary>
        Other = 4
    }

    public enum NoseRCompensationAxisIndexEnum
    {
        X_Axis=0,
        Z_Axis=1
    }

    /// <summary>
    /// OSP alarm level
    /// </summary>
    public enum OSPAlarmLevelEnum
    {
        /// <summary>
        /// ALARM_D through ALARM_P take the values 1 to 5 implicitly in declaration order.
        /// </summary>
        None = 0,

        ALARM_D,

        ALARM_C,

        ALARM_B,

        ALARM_A,

        ALARM_P
    }
    public enum OnOffStateEnum
    {
        OFF = 0,
        ON = 1,
        STATE_OFF = OFF,
        STATE_ON = ON,
        eOFF = OFF
    }
    public enum OperatingReportDataEnum
    {
        OperatingTime = 0,
        RunningTime,
        CuttingTime,
        NonOperatingTime,
        InProcessSetupTime,
        NoOperatorTime,
        PartWaitingTime,
        MaintenanceTime,
        OtherTime,
        SpindleRunTime,
        ExternalInputTime,
        AlarmOnTime
    }

    public enum OperatingStatusEnum
    {
        /// <summary>
        /// Non operating
        /// </summary>
        NonOperating = 0,

        /// <summary>
        /// Machine Operating
        /// </summary>
        MachineOperating = 1
    }
    public enum OperationModeEnum
    {
        Auto = 0,

        MDI = 1,

        Manual = 2,

        eAUTO = Auto,

        eASSIST = MDI,

        eMANUAL = Manual
    }

    public enum OptionSpecEnum
    {
        ToolWearOffset = 1,

        OneTenthMicron=2,

        Loader2Carrier=3 
    }

    public enum PanelModeEnum
    {
        Auto = 0,

        MDI = 1,

        Manual = 2,

        ProgramOperation = 3,

        ParameterSetup = 4,

        ZeroSetup = 5,

        ToolDataSetup = 6,

        MacMan = 7
    }

    public enum PrincipalAxisEnum
    {
        SpindleAxis_1 = 0,

        SpindleAxis_2 = 1
    }

    public enum ProgramRunningStateEnum
    {
        /// <summary>
        /// Program is not running
        /// </summary>
        NotRun = 0,

        /// <summary>
        /// Program is running
        /// </summary>
        Executing = 1
    }
    public enum ReportPeriodEnum
    {
        TodayReport = 0,

        PreviousDayReport = 1,

        PeriodReport
    }

    public enum ReturnMagazineEnum
    {
        Magazine1 = 0,

        Magazine2 = 1
    }

    public enum SpindleAxisIndexEnum
    {
        SpindleAxis_1 = 0,

		SpindleAxis_2 = 1,

		SpindleAxis_Left = 2,

		SpindleAxis_Right = 3,

		eSL1 = SpindleAxis_1,
		eSL2 = SpindleAxis_2,
		eSLL = SpindleAxis_Left,
		eRSL = SpindleAxis_Right
	}

    /// <summary>
    /// The eunemeration is used for P300SLM and ATO-IC.
    /// </summary>
    public enum SpindleAxisModeEnum
    {
        None = 0,
        FirstSpindle = 1,
        SecondSpindle = 2
    }

    public enum SpindleModeEnum
    {
        MainSpindleMode = 0,

        CAxisMode = 1
    }

    /// <summary>
    /// This enumeration holds information about selected spindle
    /// </summary>
    public enum SpindleSelectionEnum
    {
        LeftSpindle,

        RightSpindle
    }

    public enum SpindleStateEnum
    {
        Stop = 0,

        CW,

        CCW,

        Indexing,
    }
}
