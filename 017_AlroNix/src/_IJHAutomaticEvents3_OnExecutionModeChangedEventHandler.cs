/*
 * Declares a handler delegate that takes an int channel and a DNC_EXEC_MODE value, matching
 * OnExecutionModeChanged on _IJHAutomaticEvents3.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IJHAutomaticEvents3_OnExecutionModeChangedEventHandler(
                    [System.Runtime.InteropServices.In()] int lChannel, 
                    [System.Runtime.InteropServices.In()] DNC_EXEC_MODE executionMode);
}
