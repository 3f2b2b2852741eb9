namespace Lorvelio.CMDATAPI.Enumerations
{
    /// <summary>
    /// The numeric values are part of the contract, with Read as 0 and Write as 1. They are not
    /// declaration order.
    /// </summary>
    public enum ATCSubPanelOperationModeEnum
    { //Define Different ATC operation mode.The unit of this setting is pot no and magazine no.
        Write = 1,          //Writing setting.
        Read = 0            //Reading setting.
    }

    /// <summary>
    /// The unit of the setting parameters depends on this choice: magazine and pot for random
    /// address, tool number and pocket number for fixed address.
    /// </summary>
    public enum ATCTypeEnum
    { //Define Different ATC of using address.
        RandomAddress = 1,  //Random address ATC,it's name is "UMC", the unit of setting parameter is Magazine and Pot.
        FixedAddress = 0    //Fixed address ATC, the unit of setting parameter is Tool-No and Pocket-No.
    }

    public enum AxisIndexEnum
    { //Define Different axis index.

        /// <summary>
        /// Axis indexes are zero-based, so X is 0 and the sixth axis is 5. RotaryAxisIndexEnum
        /// reuses values 3 to 5.
        /// </summary>
        Sixth_Axis = 5,       //Indicate sixth axis.
        Fifth_Axis = 4,       //Indicate fifth axis.
        Fourth_Axis = 3,      //Indicate fourth axis.
        Z_Axis = 2,           //Indicate Z axis.
        Y_Axis = 1,           //Indicate Y axis.
        X_Axis = 0            //Indicate X axis.
    }

    public enum AxisTypeEnum
    { //Define Different axis type.
        Rotation = 1,   //Indicates the rotary axis.
        Linear = 0        //Indicates the linear axis.
    }

    /// <summary>
    /// Each value is a bit position within a 16-bit word, 0 to 15. It is not a mask. Bit_3, for
    /// example, stands for mask 8.
    /// </summary>
    public enum BitsEnum
    { //Define Different bit.
        Bit_15 = 15,           //bit 15.
        Bit_14 = 14,           //bit 14.
        Bit_13 = 13,           //bit 13.
        Bit_12 = 12,           //bit 12.
        Bit_11 = 11,           //bit 11.
        Bit_10 = 10,           //bit 10.
        Bit_9 = 9,             //bit 9.
        Bit_8 = 8,             //bit 8.
        Bit_7 = 7,             //bit 7.
        Bit_6 = 6,             //bit 6.
        Bit_5 = 5,             //bit 5.
        Bit_4 = 4,             //bit 4.
        Bit_3 = 3,             //bit 3.
        Bit_2 = 2,             //bit 2.
        Bit_1 = 1,             //bit 1.
        Bit_0 = 0,             //bit 0.
        Bit0 = Bit_0, Bit1 = Bit_1, Bit2 = Bit_2, Bit3 = Bit_3, Bit4 = Bit_4, Bit5 = Bit_5, Bit6 = Bit_6, Bit7 = Bit_7,
        Bit8 = Bit_8, Bit9 = Bit_9, Bit10 = Bit_10, Bit11 = Bit_11, Bit12 = Bit_12, Bit13 = Bit_13, Bit14 = Bit_14, Bit15 = Bit_15
    }

    /// <summary>
    /// Buffer positions step by 2: 0 is the current line, then 2, 4 and 6 for the first, second and
    /// third lines ahead.
    /// </summary>
    public enum BlockBufferEnum
    { //Define block buffer.
        Current = 0,           //block buffer of current execution line
        ThirdBuffer = 6,          //block buffer third conveyance line.
        SecondBuffer = 4,         //block buffer Second conveyance line.
        Buffer = 2             //block buffer first conveyance line.
    }

    public enum CarrierStatusEnum
    {
        Yes = 1,
        No = 0,
        COMP_Write = 2
    }

    /// <summary>
    /// The values step by 2 in the same pattern as BlockBufferEnum: 0, 2, 4, 6.
    /// </summary>
    public enum CommandFeedrateOrderEnum
    { //Define Command Feedrate Order.
        FourthCommand = 6,         //Indicate Fourth Command Feedrate.
        ThirdCommand = 4,          //Indicate Third Command Feedrate.
        SecondCommand = 2,         //Indicate second Command Feedrate.
        CurrentCommand = 0,        //Indicate current Command Feedrate.
        Current = CurrentCommand
    }

    /// <summary>
    /// Apart from None, each value is a distinct power of two, 1 through 64, so each occupies its
    /// own bit.
    /// </summary>
    public enum ControlTypeEnum
    {
        None = 0,
        P100 = 1,
        P200 = 2,
        P300SLP = 4,
        P300L = 8,
        P300SMP = 16,
        P300M = 32,
        P300G = 64
    }

    /// <summary>
    /// The values match the 0 or 1 that CWorkpiece.SetDataUnit stores: mm is 0 and inch is 1.
    /// </summary>
    public enum DataUnitEnum
    { //Define data unit.
        Unit_Inch = 1,   //Using Inch.
        Unit_mm = 0      //Using mm
    }

    public enum ExecuteBlockTypeEnum
    {
        CurrentExecuteBlock,
        NextExecuteBlock
    }

    public enum ExecutionModeEnum
    {
        NotRun,
        Running,
        Start = Running
    }

    public enum FeatureSetEnum
    { //Define variable set type.
        None,                  //none variable set
        EightDigitsToolID,     //eight digit tool ID type
        NCCurrentAlarm,        //NC current alarm type
        UserTaskIOVariable	//Define User-Task Input/Output variable type.

    }

    public enum FeedrateTypeEnum
    { //Define Feedrate type.
        PerMinute,         //Indicate Feed per minute.
        PerRevolution,     //Indicate Feed per revolution.
        Cutting = PerMinute, Rapid = PerRevolution
    }

    public enum GCodeMacroTypeEnum
    { //Define G-code Macro's type.
        MODIN,        //MODIN
        CALL          //CALL
    }

    public enum HourMeterEnum
    { //Define Different HourMeter.
        PowerOnTime = 0,       //Power On Time.
        NCRunningTime = 1,     //NC Running Time.
        SpindleRevolutionTime = 2,  //Spindle Revolution Time.
        CuttingTime = 3,         //Cutting Time.
        ExternalInputTime = 4      //External Input Time.
    }

    /// <summary>
    /// None is -1, outside the 0 to 2 range of real sizes.
    /// </summary>
    public enum IOAddressSizeEnum
    { //Define Different IO Address size.
        Bit = 0,            //bit type address
        Word = 1,          //word type address
        DWord = 2,          //DWord type address
        None = -1
    }

    /// <summary>
    /// Input is 0 and Output is 1 by declaration order. None is set explicitly to -1.
    /// </summary>
    public enum IOTypeEnum
    {
        Input,
        Output,
        None = -1
    }

    public enum LinearAxisIndexEnum
    { //Define Different axis index.

        Z_Axis = 2,           //Indicate Z axis.
        Y_Axis = 1,           //Indicate Y axis.
        X_Axis = 0            //Indicate X axis.
    }

    /// <summary>
    /// The numbers line up with LoggingLevelEnum: exception 1, write or set 2, read or get 3.
    /// </summary>
    public enum LogTypeEnum
    { //Define DLL Log Type
        Exception = 1,
        WriteData = 2,
        ReadData = 3,
        Information = 4
    }

    public enum LoggingLevelEnum
    { //Define DLL Log setting Type

        logException = 1,
        logSet = 2,
        logGet = 3,
        logAll = 4
    }

    public enum MOPToolInputModeEnum
    { //Define Different value type.
        Relative,       //indicates the relative value
        Absolute       //indicates the absolute value

    }

    /// <summary>
    /// The numbers do not follow declaration order. Limit is 2, although it is listed last.
    /// </summary>
    public enum MOPToolSettingEnum
    { //Define Different MOP Tool Setting Type.
        ALV = 1,    //Alarm value.
        LL = 3,        //Under limit value.	
        UL = 4,        //Upper limit value.
        Limit = 2       //Limit value.

    }

    /// <summary>
    /// The trailing comma is allowed, and values run 0 to 3 with Spindle_Axis first.
    /// </summary>
    public enum MOPToolAxisEnum
    { //Define Different Axis Index for MOP Tool.
        Spindle_Axis,
        X_Axis,
        Y_Axis,
        Z_Axis,

    }

    public enum MOPToolDataAlarm
    { //Define Different Alarm Type for MOP Tool .
        NoAlarm, //No Alarm.
        ToolWearAlarm,  //Tool Wear Alarm.
        ElectricalOverloadAlarm, // Electrical Overload Alarm.
        UnsualSignalAlarm,  //Unsual Signal Alarm.
        OverrideMinimumAlarm    //Override Minimum Alarm.
    }

    public enum MacManSubSystemEnum
    { //Define Different sub-system index.
        CurrentSubSystem = 0,  //Current sub-system
        SubSystem_1 = 1,       //sub-system 1.
        SubSystem_2 = 2        //sub-system 2.
    }

    public enum MagazineTypeEnum
    { //Define Different magazine Type.
        StandardMagazine,    //standard magazine
        MultiMagazine,        //multi magazine
        MatrixMagazine        //matrix magazine
    }

    public enum NCStatusEnum
    { //Define Different NC Status Type.
        Alarm = 0,             //Alarm Status.
        Limit = 1,             //Limit Status.
        SlideHold = 2,         //SlideHold Status.
        STM = 3,               //STM Status.
        Run = 4,               //Run Status.
        ProgramStop = 5        //ProgramStop Status.
    }

    public enum NonOperatingConditionEnum
    { //Define Different NonOperatingCondition.
        InProcessSetup = 0,  //InProcessSetup condition.
        NoOperator = 1,        //NoOperator condition.
        PartWaiting = 2,       //PartWaiting condition.
        Maintenance = 3,       //Maintenance condition.
        Other = 4              //Other condition.
    }

    public enum OnOffEnum
    { //This enum is used to set setting On/Off ,eg. signal_reduce.
        OFF,
        ON
    }

    public enum OnOffStateEnum
    {
        OFF = 0,           //Indicates that the spindle override setting is turned off. 
        ON,                //Indicates that the spindle override setting is turned on. 
        Off = OFF
    }

    public enum OperatingReportDataEnum
    { //Define Different OperatingReportData.
        OperatingTime = 0,          //Machine Operating Time.
        RunningTime = 1,            //Machine Running Time.
        CuttingTime = 2,            //Machine Cutting Time.
        NonOperatingTime = 3,       //Machine NonOperating Time.
        InProcessSetupTime = 4,     //InProcessSetup Time.
        NoOperatorTime = 5,         //No Operator Time.
        PartWaitingTime = 6,        //PartWaiting Time.
        MaintenanceTime = 7,        //Maintenance Time.
        OtherTime = 8,              //Other Time.
        SpindleRunTime = 9,         //Spindle RunTime.
        ExternalInputTime = 10,     //ExternalInput HourMeter.
        AlarmOnTime = 11            //Alarm ON HourMeter.
    }

    public enum OperatingStatusEnum
    { //Define Different Operating Status.
        NonOperating,   //Non-Operating Status.
        MachineOperating  //Machine Operating Status.
    }

    public enum OperationModeEnum
    {
        Auto,     //Auto mode
        MDI,          //MDI mode
        Manual        //Manual mode
    }

    public enum OptionSpecEnum
    { //Define Different option spec type.
        ToolWearOffset = 1,    //Tool Wear Offset option spec.
        MOPTool = 2,           //MOP Tool option spec.
        OneTenthMicron = 3,    //1/10 Micron option spec.
        ToolID8Digits = 4      //Tool ID 8 Digits option spec.

    }

    /// <summary>
    /// ALARM_C through ALARM_P take implicit values 2 to 5 after ALARM_D = 1.
    /// </summary>
    public enum OSPAlarmLevelEnum
    { //Define Different Alarm Level.
        None = 0,      //No alarm.
        ALARM_D = 1,   //ALARM_D.
        ALARM_C,
        ALARM_B,       //ALARM_B
        ALARM_A,
        ALARM_P,
        Notice = ALARM_D
    }

    /// <summary>
    /// Value 2 is Manual, declared last. No member uses 8 or more.
    /// </summary>
    public enum PanelModeEnum
    {
        Auto = 0,           //Auto mode
        MDI = 1,            //MDI mode
        ProgramOperation = 3,   //Program operation mode
        ParameterSetup = 4,     //Parameter setup mode
        ZeroSetup = 5,          //Zero setup mode
        ToolDataSetup = 6,      //Tool data setup mode
        MacMan = 7,
        Manual = 2
    }

    public enum ProgramRunningStateEnum
    {
        NotRun,
        Executing
    }

    public enum ProbeSubProgramStatusEnum
    {
        None,           //Indicates that OSPR1 and OSPR2 are not running.
        OSPR1,          //Indicates that the OSPR1 is running.
        OSPR2           //Indicates that the OSPR2 is running.
    }

    public enum ReportPeriodEnum
    { //Define Different ReportPeriod.
        TodayReport = 0,        //Operating ratio information for today
        PreviousDayReport = 1,  //Operating ratio information for yesterday.
        PeriodReport = 2        //Operating ratio information for period.
    }

    /// <summary>
    /// TableSide takes the implicit value 2, following PrincipalAxisSide = 1.
    /// </summary>
    public enum RotationCenterSideEnum
    { //Define Rotation center type.
        PrincipalAxisSide = 1,     //Principal axis side.
        TableSide                  //Table side.
    }

    /// <summary>
    /// Each member equals the AxisIndexEnum value of the same name, 3 to 5, so a cast between the
    /// two enums keeps the axis.
    /// </summary>
    public enum RotaryAxisIndexEnum
    { //Define Different rotary axis index.
        Fourth_Axis = AxisIndexEnum.Fourth_Axis,   //Indicate fourth axis
        Fifth_Axis = AxisIndexEnum.Fifth_Axis,     //Indicate fifth axis
        Sixth_Axis = AxisIndexEnum.Sixth_Axis      //Indicate sixth axis
    }

    public enum RotaryAxisSetupPositionEnum
    { //Define the Rotary Axis Setup Position Type.
        NoSetting,          //No Setting
        PrincipalAxisSide,  //Principal Axis Side
        TableSide           //Table Side
    }

    public enum RotaryAxisSetupStructureEnum
    { //Define the Rotary axis structure of setup type.
        NoSetting,          //No Setting
        FirstRotation,      //First Rotation
        SecondRotation      //Second Rotation
    }

    public enum RotaryAxisStructureEnum
    { //Define Different rotary axis structure.
        FirstAxisRotation = 0,   //First rotation
        SecondAxisRotation = 1  //Second rotation
    }

    public enum SlopeConvertingEnum
    { //Define Different Slope Converting type.
        None = 0,  //none slope converting
        Manual,      //manual slope converting
        Program       //program slope converting
    }

    public enum SpindleStateEnum
    {
        Stop,                   //Indicates that the spindle speed is currently stopped.
        CW,                     //Indicates that the spindle speed is currently forward. 
        CCW,                    //Indicates that the spindle speed is currently reversed. 
        ORIENTATION,            //Indicates that the spindle speed is currently indexing. 
        ORIENTATION_CW,         //Indicates that the spindle speed is currently indexing and turning forward. 
        ORIENTATION_CW_CCW,     //Indicates that the spindle speed is currently indexing and turning forward and reverse. 
    }

    public enum ToolCompensationEnum
    { //Define Different Tool Compensation type.
        HADA,   //Indicate HADA compensation type.
        HBDB,   //Indicate HBDB compensation type.
        HCDC    //Indicate HCDC compensation type.
    }

    public enum ToolGroupOrderEnum
    { //Define Tool Group order type.
        None,  //No Order.    
        ORG,    //Original Order.    
        SPR     //Spare Order.

    }

    /// <summary>
    /// Members without explicit values count up from None = 0 to Drill = 24. Reamer = 25 follows
    /// directly, and the other explicit values continue from 26.
    /// </summary>
    public enum ToolKindEnum
    {
        None, HeavyTool, PlanarTool, PlanarHeavyTool, AttachmentTool, AttachmentHeavyTool,
        UAxisTool, UAxisHeavyTool, ManualAttachTool, ToolWithLid,
        LargeDiameterTool, LargeDiameterHeavyTool, LargeDiameterPlanarTool, LargeDiameterPlanarHeavyTool, LargeDiameterAttachTool,
        LargeDiameterAttachHeavyTool, LargeDiameterUAxisTool, LargeDiameterUAxisHeavyTool, LargeDiameterManualAttachTool, LargeDiameterToolWithLid,
        DummyTool, ACS_TL, CenterDrill, SpotDrill, Drill, Boring = 26, BackBoring = 27, ChamferCutter = 28, Reamer = 25, FlatEndMill = 30, BallEndMill = 31, EndMillR = 32,
        Fraise = 33, SideCutter = 34, Tap = 29, HelicalTap = 35
    }

    public enum ToolLifeModeEnum
    { //Define Different Tool Life Mode.
        NoMode = 0,    //No mode.
        TimeSpareMode,  //Time spare tool mode.
        TimeMode,       //Time tool mode.
        CountSpareMode, //Count spare tool mode.
        CountMode       //Count tool mode.
    }

    /// <summary>
    /// Each NG level occupies a block of 8. NG2 is the NG1 value plus 8, and NG3 is the NG1 value
    /// plus 16. For example, NG2_TORQUE = 4 + 8 = 12. Offsets 5 and 7 within a block are unused.
    /// </summary>
    public enum ToolLifeStatusEnum
    { //Define Different Tool Life Status
        OK = 0,
        NG1_LIFE = 1,
        NG1_WEAR = 2,
        NG1_ELECTRICAL_OVERLOAD = 3,
        NG1_TORQUE = 4,
        NG1_BREAKAGE = 6,
        NG1_USER = 8,
        NG2_LIFE = 9,
        NG2_WEAR = 10,
        NG2_ELECTRICAL_OVERLOAD = 11,
        NG2_TORQUE = 12,
        NG2_BREAKAGE = 14,
        NG2_USER = 16,
        NG3_LIFE = 17,
        NG3_WEAR = 18,
        NG3_ELECTRICAL_OVERLOAD = 19,
        NG3_TORQUE = 20,
        NG3_BREAKAGE = 22,
        NG3_USER = 24
    }

    public enum ToolListTypeEnum
    { //Define Different Tool List Type.
        AllTools,           //All Tools.
        RegisteredTools,    //Registered Tools
        AttachedTools       //Attached Tools.
    }

    public enum ToolTypeEnum
    {
        None, CenterDrill, DrillTool, Tap, Reamer, BoringBar, FaceMill, EndMill, ChamferingCutter, BallEnd, HelicalTap
    }

    public enum UserParameterVariableLimitEnum
    { //Define Different USER parameter Variable Limit.
        PlusVariableLimitInProgramCoordinate = 0,  //Plus Variable Limit In Program Coordinate.
        MinusVariableLimitInProgramCoordinate = 1, //Minus Variable Limit In Program Coordinate.
        PlusVariableLimitInMachineCoordinate = 2,  //Plus Variable Limit In Machine Coordinate.
        MinusVariableLimitInMachineCoordinate = 3  //Minus Variable Limit In Machine Coordinate.
    }

    /// <summary>
    /// The numbers do not follow listing order. All is 3, Higher is 4 and Lower is 5.
    /// </summary>
    public enum ValidateLevelEnum
    { //Define validate level between the registered message control information and the MESSID (version).
        Exact = 0,
        SameOrHigher = 1,
        SameOrLower = 2,
        Lower = 5,
        Higher = 4,
        All = 3
    }

    /// <summary>
    /// The counters are numbered 0 to 3 in order A to D.
    /// </summary>
    public enum WorkpieceCounterEnum
    {
        CounterA,       //Workpiece counter A
        CounterB,       //Workpiece counter B
        CounterC,       //Workpiece counter C
        CounterD,       //Workpiece counter D
        A = CounterA, B = CounterB, C = CounterC, D = CounterD
    }
}
