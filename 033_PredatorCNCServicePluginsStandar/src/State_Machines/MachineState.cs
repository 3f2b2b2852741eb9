namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>
    /// The states a device can be in. The plug-ins were written against several versions of this list, so it
    /// carries every name they use; names that mean the same state share one value, so the templates that
    /// DeviceStateMachine and TagDeviceStateMachine load under the first name of a group answer every name in it.
    /// </summary>
    public enum MachineState
    {
        // No state reported yet, or nothing to report.
        None = 0,
        Success = None,
        Default = None,

        // Connection: the device does not answer (ConnectionStatusConfig NoResponse).
        NoResponse = 1,
        NotResponding = NoResponse,
        Comm_Not_Responding = NoResponse,
        STATE_COM_NOT_RESPONDING = NoResponse,
        Unresponsive = NoResponse,
        NO_COMMUNICATIONS = NoResponse,
        Terminal_Disconnected = NoResponse,
        PollingDeviceNotConnected = NoResponse,
        OffState = NoResponse,
        Invalid_Read = NoResponse,
        CommunicationError = NoResponse,
        Communication_Error = NoResponse,
        ComError = NoResponse,
        ControllerNeverConnected = NoResponse,
        StillNotConnected = NoResponse,
        OPCNotFound = NoResponse,
        NetworkError = NoResponse,

        // Connection: the device answers with an error or cannot be reached (ErrorResponse).
        ErrorResponse = 2,
        Error = ErrorResponse,
        Comm_Error = ErrorResponse,
        COMM_ERROR = ErrorResponse,
        CommunicationIssue = ErrorResponse,
        CONNECTION_ERROR = ErrorResponse,
        ErrorConnectingToDevice = ErrorResponse,
        DeviceConnectingError = ErrorResponse,
        DeviceDisconnectError = ErrorResponse,
        DataReadErrorState = ErrorResponse,
        Terminal_Error = ErrorResponse,
        ControllerLostConnection = ErrorResponse,
        MachineError = ErrorResponse,
        PollFailure = ErrorResponse,
        XmlParsingError = ErrorResponse,
        Failure_Throughput = ErrorResponse,
        Alert = ErrorResponse,

        // Connection: the machine is there but not available (Unavailable).
        Unavailable = 3,
        MachineUnavailable = Unavailable,
        COMMS_STOPPED = Unavailable,
        Offline = Unavailable,
        Machine_Offline = Unavailable,
        // 021 reports an agent's unavailable machine under these names (versions 1.1, 1.2, 1.3).
        Off = Unavailable,
        STATE_UNKNOWN = Unavailable,
        DeviceDisconnected = Unavailable,

        // Connection: answering normally.
        Connected = 4,
        ConnectedState = Connected,
        PollingDeviceConnected = Connected,
        STATE_COM_RESPONDING = Connected,
        Responding = Connected,
        Connecting = Connected,
        Stable = Connected,
        ACTIVE = Connected,

        Disconnected = 5,

        // Machine states with templates in MachineStatusConfig.
        Alarm = 10,
        AlarmActive = Alarm,
        MachineState_Alarm = Alarm,
        STATE_ALARM = Alarm,
        Status_Alarm = Alarm,

        EmergencyStop = 11,
        EMERGENCY = EmergencyStop,
        E_STOP = EmergencyStop,
        Emergency_Stop = EmergencyStop,
        MachineEStop = EmergencyStop,
        STATE_EMERGENCY_STOP = EmergencyStop,
        Status_Emergency_Stop = EmergencyStop,

        Cycle = 12,
        Cycling = Cycle,
        Running = Cycle,
        MachineRunning = Cycle,
        Status_Cycle_Start = Cycle,
        In_Cycle = Cycle,
        RUN = Cycle,
        Executing = Cycle,
        Processing = Cycle,
        Cutting = Cycle,

        Idle = 13,
        IDLE = Idle,
        Status_Idle = Idle,
        CycleStopped = Idle,
        Stopped = Idle,
        Ready = Idle,

        Paused = 14,
        MachinePaused = Paused,
        STATE_PAUSED = Paused,
        Program_Pause = Paused,
        In_Cycle_Pause = Paused,

        FeedHold = 15,
        Feedhold = FeedHold,
        Feed_Hold = FeedHold,

        Jog = 16,
        State_Jog = Jog,
        Jogging = Jog,
        JogRapid = Jog,

        Handle = 17,
        MPG = Handle,

        MDI = 18,
        State_MDI = MDI,
        MDI_Mode = MDI,
        MDI_Running = MDI,

        Manual = 19,
        State_Manual = Manual,
        Manual_Mode = Manual,
        SETUP = Manual,

        Auto = 20,
        AUTO = Auto,
        Auto_Mode = Auto,
        Automatic = Auto,

        SingleBlock = 21,
        State_SingleBlock = SingleBlock,
        Single_Block = SingleBlock,

        Edit = 22,
        Override = 23,
        State_Program_Override = Override,
        TeachPendant = 24,
        Engineering = TeachPendant,
        FenceBroken = 25,
        SafetyFault = FenceBroken,
        HandBroken = 26,
        Maintenance = HandBroken,

        Unknown = 30,
        UNKNOWN = Unknown,
        Uknown = Unknown,
        UnknownMode = Unknown,

        // States only some plug-ins report; they have no template of their own.
        Setup = 40,
        Abort,
        Active,
        ASSIST,
        Available,
        Axes_In_Motion,
        CAUTION,
        DOWN,
        HardwareError,
        NoChange,
        Not_Ready,
        NotInUse,
        OK,
        OptStop,
        OtherError,
        Poll,
        PowerMachine,
        PowerOn,
        Productive,
        SoftwareError,
        SoftwareFault,
        StartUp,
        UserDefined,
        Waiting,
    }

    /// <summary>How a value is scaled before it goes into a template (kept for the callers; values are used as read).</summary>
    public enum ScaledValueSupportType
    {
        None = 0,
        NoSupport = None,
        Disabled = None,
        FreeVersionNoValueSupportAvailable = None,
        Enabled = 1,
        Full = Enabled,
        Automatic = Enabled,
        ScaleValue = Enabled,
        ScaledOnly = Enabled,
        ScaledValueProvided = Enabled,
        Std_Feature = Enabled,
        SupportsScaledValues = Enabled,
        FreeVersionScaledValuesAvailable = Enabled,
        ConvertToInteger = 2,
        Integer = ConvertToInteger,
        ValueIsDoubleAndBaseIsZeroAllOthersAreIntegers = 3,
    }

    /// <summary>Whether a "\Delta" (change since the last report) goes into a template.</summary>
    public enum DeltaSupportType
    {
        Disabled = 0,
        Full = 1,
        Automatic = Full,
        DeltaValueProvided = Full,
        SupportsDelta = Full,
    }
}
