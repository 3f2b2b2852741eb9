/*
 * Declares an IUnknown-based COM event interface that extends _IJHDataAccessEvents with OnData2.
 * The vtable layout comes only from the members declared here, so OnData is redeclared first and
 * both methods keep their slot order.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("7BF533F3-04F8-495F-AAC7-BDA46BBA5686")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHDataAccessEvents2 : _IJHDataAccessEvents {
        
        /// <summary>
        /// Redeclared with new to keep the first slot, with the same parameters and marshaling as
        /// OnData on _IJHDataAccessEvents.
        /// </summary>
        new void OnData(
                    [System.Runtime.InteropServices.InAttribute()] int lSubscribeHandle, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime timeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varData);
        
        /// <summary>
        /// Unlike the dispatch OnData2, subscriptionHandle has no DNC_HANDLE alias here, though
        /// both marshal as a plain int. The change list arrives as an interface pointer.
        /// </summary>
        void OnData2(
                    [System.Runtime.InteropServices.InAttribute()] int subscriptionHandle, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime timeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHDataEntry2List pChangeList);
    }
}
