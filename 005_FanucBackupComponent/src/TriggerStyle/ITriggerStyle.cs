namespace FanucBackupComponent.TriggerStyle
{
    /// <summary>
    /// A condition that is polled to decide when a backup should start.
    /// </summary>
    interface ITriggerStyle
    {
        /// <summary>
        /// Conduct a check to see if this trigger is in the signal high position to start the backup
        /// </summary>
        /// <returns></returns>
        bool IsTriggered();

        /// <summary>
        /// Resetting triggers depending on the style. Some triggers will give static outputs, so this
        /// function will alternate trigger values to enable a backup cycle
        /// </summary>
        void ResetTrigger();
    }
}
