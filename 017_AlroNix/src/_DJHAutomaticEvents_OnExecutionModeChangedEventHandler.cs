/*
 * Declares a handler delegate that receives an int channel and a DNC_EXEC_MODE value on each
 * execution mode change notification.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHAutomaticEvents_OnExecutionModeChangedEventHandler([System.Runtime.InteropServices.In()] int lChannel, [System.Runtime.InteropServices.In()] DNC_EXEC_MODE executionMode);
}
