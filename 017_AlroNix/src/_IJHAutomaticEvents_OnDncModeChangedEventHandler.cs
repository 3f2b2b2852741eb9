/*
 * Declares a handler delegate that takes the new DNC_MODE value, matching OnDncModeChanged.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IJHAutomaticEvents_OnDncModeChangedEventHandler([System.Runtime.InteropServices.In()] DNC_MODE newDncMode);
}
