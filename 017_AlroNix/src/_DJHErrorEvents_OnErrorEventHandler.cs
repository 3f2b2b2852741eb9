/*
 * Declares a handler delegate with the five parameters of OnError: the group and class enums, an
 * int error number, the BSTR text marshaled to a string, and the channel number.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHErrorEvents_OnErrorEventHandler(
        [System.Runtime.InteropServices.In()] DNC_ERROR_GROUP errorGroup, 
        [System.Runtime.InteropServices.In()] int lErrorNumber, 
        [System.Runtime.InteropServices.In()] DNC_ERROR_CLASS errorClass, 
        [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrError, 
        [System.Runtime.InteropServices.In()] int lChannel);
}
