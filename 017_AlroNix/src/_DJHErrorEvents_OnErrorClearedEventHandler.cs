/*
 * Declares a handler delegate that takes an error number and a channel number, matching the two
 * int parameters of OnErrorCleared.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHErrorEvents_OnErrorClearedEventHandler(
                    [System.Runtime.InteropServices.In()] int lErrorNumber, 
                    [System.Runtime.InteropServices.In()] int lChannel);
}
