namespace SecureCincinnatiCM100Component
{
    /// <summary>
    /// The driver's status codes that mean an alarm: every code reported that is not one of the cycle or idle codes
    /// in StatusResults. The code is the alarm number.
    /// </summary>
    public static class AlarmResults
    {
        public static bool IsAlarmValue(string value)
        {
            return !string.IsNullOrWhiteSpace(value)
                && value != StatusResults.Cycle1 && value != StatusResults.Cycle2
                && value != StatusResults.Idle1 && value != StatusResults.Idle2;
        }
    }
}
