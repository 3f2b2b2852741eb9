/*
 * Declares a handler delegate with the same three parameters as OnData2, so a subscriber gets the
 * int handle, the DATE timestamp as DateTime and the change list interface exactly as the COM
 * event delivers them.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHDataAccessEvents_OnData2EventHandler(
        [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("AlroNix.DNC_HANDLE")] int subscriptionHandle, 
        [System.Runtime.InteropServices.In()] System.DateTime timeStamp, 
        [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHDataEntry2List pChangeList);
}
