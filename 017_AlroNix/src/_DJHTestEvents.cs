/*
 * Declares a dispatch COM event interface with three notifications. One is a keyboard unlock
 * request with no parameters, and the other two are GUI process events identified by process name
 * strings.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHTestEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("EC2DFDA5-6CAA-4EE1-B117-AFBC11D1F501")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHTestEvents {
        
        /// <summary>
        /// Carries no data, so the call itself is the whole signal.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnRequestUnlockKeyboard();
        
        /// <summary>
        /// Both the process name and its new state arrive as BSTR text, so the state is a string,
        /// not an enum.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnGuiProcessStateChanged(
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrGuiProcessName, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrNewState);
        
        /// <summary>
        /// Passes only the name of the GUI process, as a string marshaled from a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnGuiProcessGotFocus([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrGuiProcessName);
    }
}
