/*
 * Declares a handler delegate that takes one DNC_EVT_PROGRAM value describing a program status
 * event.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHAutomaticEvents_OnProgramStatusChangedEventHandler([System.Runtime.InteropServices.In()] DNC_EVT_PROGRAM programEvent);
}
