namespace MTConnectComponent.Versions.Version1_4
{
    /// <summary>
    /// PrgOptionalStop comes before PrgCompleted here, the reverse of 1.3, so values cast between
    /// the two versions do not line up.
    /// </summary>
    public enum ExecutionModeEnum
    {
        Ready,         // AUTOMATIC
        Active,        // Transient
        Interrupted,
        Stopped,
        FeedHold,      // Wait until timer is down
        PrgStopped,    // Waiting for something
        PrgOptionalStop,  // Waiting for something
        PrgCompleted,  // Program completed
        Invalid = 99
    };

    /// <summary>
    /// Same members and values as the 1.3 direction enum.
    /// </summary>
    public enum DirectionEnum
    {
        Stopped,
        Clockwise,
        CounterClockwise,

    }


    public enum ControllerModeEnum
    {
        Auto,          // AUTOMATIC
        Manual,        // MANUAL
        MDI,           // MANUAL_DATA_INPUT
        SemiAuto,      // SEMI_AUTOMATIC
        Edit,          // EDIT
        /// <summary>
        /// Unlike 1.3, there is no SingleBlock mode in this version.
        /// </summary>
        Invalid = 99
    };
}
