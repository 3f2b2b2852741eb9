using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;

namespace LorvelioComponent_21
{
    /// <summary>
    /// interface definition for the Lorvelio API wrapper class
    /// </summary>
    internal interface ILorvelioAPI
    {
        /// <summary>connect to the control</summary>
        /// <param name="isRight">true for right control</param>
        /// <returns>True if Connected to control or false for error</returns>
        bool Connect(bool isRight);

        /// <summary>disconnect from the control</summary>
        /// <returns>True if disconnected from the control or false for already disconnected</returns>
        bool Disconnect();

        /// <summary>
        /// retrieves the current machine state
        /// </summary>
        /// <returns></returns>
        MachineState GetMachineState();

        /// <summary>
        /// retrieves the last/current alarm info from the machine
        /// </summary>
        /// <returns>IAlarm</returns>
        IAlarm GetAlarmInfo();

        /// <summary>
        /// Indicates that an error condition has occurred
        /// </summary>
        event System.EventHandler<DeviceLogEventArgs> LogError;

        /// <summary>
        /// Indicates that something happened that might be interesting
        /// </summary>
        event System.EventHandler<DeviceLogEventArgs> LogTrace;

        /// <summary>returns true if Connected to the Lorvelio control</summary>
        bool IsConnected { get; }

        /// <summary>Set true to check for alarms when a request is made to get machine state.
        /// Turn off once an alarm has occurred to improve performance.</summary>
        bool CheckForAlarm { set; get; }

        /// <summary>
        /// returns the current value for the specified Macro Variable
        /// </summary>
        /// <param name="macroVariableNumber">variable number to get value for</param>
        /// <returns>string representation of current value</returns>
        string GetGlobalVariableValue(uint macroVariableNumber);

        /// <summary>returns the current program line number</summary>
        /// <returns>line number</returns>
        int GetProgramLineNumber();

        /// <summary>Returns the currently selected program name</summary>
        /// <returns>program name</returns>
        string GetProgramName();

        /// <summary>returns the existing feedrate</summary>
        /// <returns>actual feedrate</returns>
        double GetActualFeedRate();

        /// <summary>returns the programmed feedrate</summary>
        /// <returns>programmed feedrate</returns>
        double GetProgrammedFeedRate();

        /// <summary>returns the current spindle load</summary>
        /// <returns>spindle load</returns>
        double GetSpindleLoad();

        /// <summary>returns the current feedrate override</summary>
        /// <returns>feedrate override value</returns>
        int GetFeedRateOverride();

        /// <summary>returns the current spindle override</summary>
        /// <returns>override value</returns>
        int GetSpindleOverride();

        /// <summary>retrieve current actual spindle speedate</summary>
        /// <returns>current spindle speed rate</returns>
        double GetActualSpindleRate();

        /// <summary>retrieve the current programmed spindle rate</summary>
        /// <returns>current spindle speed rate</returns>
        double GetProgrammedSpindleRate();

        /// <summary>
        /// Gets the state of a digitial bit
        /// </summary>
        /// <param name="input">is input or output</param>
        /// <param name="address">Address of IO module</param>
        /// <param name="byteIndex">index id of byte for IO</param>
        /// <returns>true for active</returns>
        bool GetDigitalIOBit(bool input, int address, int byteIndex);

        /// <summary>
        /// retrieves the current part count for
        /// the specified part counter
        /// </summary>
        /// <param name="counter">character representation
        /// of counter</param>
        /// <returns>part count</returns>
        int GetPartCounter(string counter);
    }

    /// <summary>
    /// specifies the different methods for indicating
    /// the state of an alarm or other state type for the machine
    /// </summary>
    public enum StatusOverrideType
    {
        /// <summary>
        /// Disable means no override source is used for the alarm or state indication.
        /// </summary>
        Disable,
        DigitalIO,
        Variable,
    }
}
