namespace MTConnectComponent.Versions.Version1_3
{
    /// <summary>
    /// Invalid is pinned at 99; the program-stop members appear in a different order than in 1.4,
    /// so their numeric values differ between versions.
    /// </summary>
    public enum ExecutionModeEnum
    {
        Ready,         // AUTOMATIC
        Active,        // Transient
        Interrupted,
        Stopped,
        FeedHold,      // Wait until timer is down
        PrgStopped,    // Waiting for something
        PrgCompleted,  // Program completed
        PrgOptionalStop,  // Waiting for something
        Invalid = 99
    };

    /// <summary>
    /// Stopped is the only direction that lets an Active, Auto spindle count as ready.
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
        /// SingleBlock exists only in this version's controller modes.
        /// </summary>
        SingleBlock,   // SINGLE_BLOCK
        Invalid = 99
    };
}
