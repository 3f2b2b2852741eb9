namespace MTConnectComponent
{
    /// <summary>
    /// Defines how spindle data should be obtained and state set.
    /// </summary>
    public enum SpindleHandlingStyleEnum
    {
        /// <summary>
        /// Names encode the spindle count in their suffix, so the enum's underlying value equals
        /// the number of spindles read, with Default as 0.
        /// </summary>
        Default,            // Use SpindleSpeed and System Predator
        Spindle_1,          // Use "Spindle"
        Spindles_2,         // Use "Spindle1, Spindle2"
        Spindles_3,         // Use "Spindle1, Spindle2, Spindle3"
        Spindles_4,         // Use "Spindle1, Spindle2, Spindle3, Spindle4"
        Spindles_5,         // Use "Spindle1, Spindle2, Spindle3, Spindle4, Spindle5"
    };
}
