/*
 * Declares an IUnknown-based COM event interface with one vtable method that delivers subscribed
 * data.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("7B901BF2-FC47-4F2D-BE20-F6DBD33F1804")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHDataAccessEvents {
        
        /// <summary>
        /// varData marshals as a VARIANT holding the value for the subscription named by
        /// lSubscribeHandle, so its runtime type varies. timeStamp is converted from an OLE DATE.
        /// </summary>
        void OnData(
                    [System.Runtime.InteropServices.InAttribute()] int lSubscribeHandle, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime timeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varData);
    }
}
