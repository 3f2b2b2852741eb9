using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using System;

namespace OkumaComponent_9
{
    /// <summary>
    /// This is the functional interface for all the versions of the DLL wrappers the current wrapper available are as below
    /// 1. Version 3 DLL
    /// 2. Version 5 DLL
    /// Any newly incoming versions need to implement this interface.
    /// </summary>
    interface IOkumaAPI
    {
        /// <summary>
        /// This is only required in case of the Version 5 DLL which works with the dual delegates so in case of 
        /// version 5 depending on the target machine we will create 2 objects of the version 5 dll one is right side
        /// second is left side in case of other machines this flag is useless as its just a single object
        /// </summary>
        /// <param name="isRight">true for right side processing</param>
        /// <returns>returns true on connection success</returns>
        bool Connect(bool isRight);

        /// <summary>
        /// This is the function to call for the current DLL to disconnect the connection, all versions need to clean and release up all resources as required
        /// This function should do a safe disconnect and ignore any exceptions after cleaning all unmanaged resources
        /// </summary>
        /// <returns>return true on disconnect successfully</returns>
        bool Disconnect();

        /// <summary>
        /// This is the get machine state function this will return one of the 6 values from the Predator machine state types.
        /// Normal
        /// Idle
        /// Alarm
        /// TestRun
        /// ZeroReturn
        /// Undefined
        /// </summary>
        /// <returns>returns the machine state for the respective dll</returns>
        MachineState GetMachineState();

        /// <summary>
        /// This event will be call for any of the error or exceptions that happens within the dll
        /// </summary>
        event EventHandler<DeviceLogEventArgs> LogError;

        /// <summary>
        /// This event will be call for any logging related components that happens within the dll
        /// </summary>
        event EventHandler<DeviceLogEventArgs> LogTrace;

        /// <summary>
        /// This flag is to tell whether the current dll is connected to the machine or not
        /// </summary>
        bool IsConnected { get; }

        /// <summary>
        /// This bool variable is set to only if we want to take in consideration of alarm configuration.
        /// This flag will be set if the status Override is not disabled
        /// </summary>
        bool CheckForAlarm { get; set; }

        #region Get Bitness overrides
        /// <summary>
        /// Get the bitness of the program from the API call specified in the config in the macro number
        /// It usually has a pattern of addressing such as the address 842 is for 8 bits 1 is bit 0 2 is bit 1
        /// </summary>
        /// <param name="macroVariableNumber">Get the variable node number and offset value for the macro variable</param>
        /// <returns>return the string value of the macro variable pull value from the API</returns>
        string GetGlobalVariableValue(uint macroVariableNumber);
        #endregion

        #region API Call overrides
        /// <summary>
        /// Gets the program line number.
        /// </summary>
        /// <returns>return the line number of the program currently executing at the moment of the API call</returns>
        int GetProgramLineNumber();

        /// <summary>
        /// Gets the name of the program.
        /// </summary>
        /// <returns>Return the name of the program currently executing</returns>
        string GetProgramName();
        #endregion

        #region Span overrides
        /// <summary>
        /// Gets the actual feed rate.
        /// </summary>
        /// <returns>Returns the actual feed rate at the moment of the API call</returns>
        double GetActualFeedRate();

        /// <summary>
        /// Gets the programmed feed rate.
        /// </summary>
        /// <returns>Returns the programmed feed rate at the moment of the API call</returns>
        double GetProgrammedFeedRate();

        /// <summary>
        /// Gets the feed rate override.
        /// </summary>
        /// <returns>Returns the feed rate override at the moment of the API call</returns>
        int GetFeedRateOverride();

        /// <summary>
        /// Gets the spindle override.
        /// </summary>
        /// <returns>Returns the spindle override at the moment of the API call</returns>
        int GetSpindleOverride();

        /// <summary>
        /// Gets the actual spindle rate.
        /// </summary>
        /// <returns>Returns the actual spindle rate at the moment of the API call</returns>
        double GetActualSpindleRate();

        /// <summary>
        /// Gets the programmed spindle rate.
        /// </summary>
        /// <returns>Returns the Programmed spindle rate at the moment of the API call</returns>
        double GetProgrammedSpindleRate();

        /// <summary>
        /// Gets the DigitalIO bit.
        /// </summary>
        /// <param name="input">true if its input false if its output</param>
        /// <param name="address">The address of the DigitalIO</param>
        /// <param name="byteIndex">The byte index specified in the config, usually in Okuma each of the byte in the DigitalIO has 8 bits</param>
        /// <returns>Returns the value of DigitalIO BIT, pulled from the API. if the bit is ON - true, if OFF - false</returns>
        bool GetDigitalIOBit(bool input, int address, int byteIndex);

        /// <summary>
        /// Gets the machining counters.
        /// </summary>
        /// <param name="counter">This is used to define the counter number with respect to the machine that is being used. The standard indication for the counters are such as
        /// 0 - Machining Counter
        /// 1 - Cutting Counter
        /// 2 - Cycle Counter
        /// 3 - Total counter
        /// </param>
        /// <returns>Return the value of the part counter currently executing</returns>
        int GetPartCounter(string counter);
        #endregion
    }

    /// <summary>
    /// Status Type Override is responsible for storing the type of Status Info that we are fetching from
    /// the Machine - Either Digital IO or Macro Variable
    /// </summary>
    public enum StatusOverrideType
    {
        /// <summary>
        /// The override for the exeucte configuration is disabled in the config and will use the machine property to fetch data
        /// </summary>
        Disable = 0,

        /// <summary>
        /// The override for the exeucte configuration is enabled and its a digital io config
        /// </summary>
        DigitalIO = 1,

        /// <summary>
        /// The override for the exeucte configuration is enabled and its a macro variable config
        /// </summary>
        Variable = 2
    }
}
