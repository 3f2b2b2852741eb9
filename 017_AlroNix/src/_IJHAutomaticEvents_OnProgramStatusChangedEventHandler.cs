/*
 * Declares a handler delegate that takes one DNC_EVT_PROGRAM value, matching
 * OnProgramStatusChanged on _IJHAutomaticEvents.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IJHAutomaticEvents_OnProgramStatusChangedEventHandler([System.Runtime.InteropServices.In()] DNC_EVT_PROGRAM programEvent);
}
