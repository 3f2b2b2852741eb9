namespace MTConnectComponent.Versions.Version1_2
{
    /// <summary>
    /// Same layout as the 1.1 modes; Invalid follows Stopped as 4.
    /// </summary>
    public enum ExecutionModeEnum
    {
        Ready,         // AUTOMATIC
        Active,        // Transient
        Interrupted,
        Stopped,
        Invalid
    };


    public enum ControllerModeEnum
    {
        Auto,          // AUTOMATIC
        Manual,        // MANUAL
        MDI,           // MANUAL_DATA_INPUT
        SemiAuto,      // SEMI_AUTOMATIC
        /// <summary>
        /// FeedHold is a controller mode in this version, whereas 1.3 and later list it as an
        /// execution mode.
        /// </summary>
        FeedHold,      // Wait until timer is down
        Invalid = 99
    };
}
