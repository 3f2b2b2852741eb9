/*
 * Declares the dispatch COM event interface for data subscriptions. The older OnData passes one
 * VARIANT value, and the newer OnData2 passes a change list object. Each call is tagged with a
 * subscription handle and a timestamp. Calls arrive late-bound by DispId, so both numbers must
 * stay fixed.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHDataAccessEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5FF982C8-59D8-4F50-AF77-B7C71F4C5D06")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHDataAccessEvents {
        
        /// <summary>
        /// varData marshals as a VARIANT, so the handler gets a boxed value whose runtime type
        /// varies with the data. timeStamp arrives as an OLE DATE converted to DateTime.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnData(
                    [System.Runtime.InteropServices.InAttribute()] int lSubscribeHandle, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime timeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varData);
        
        /// <summary>
        /// subscriptionHandle is aliased as DNC_HANDLE on the COM side but marshals as a plain int.
        /// pChangeList is a COM interface pointer to the list of changed entries.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnData2(
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.ComAliasName("AlroNix.DNC_HANDLE")] int subscriptionHandle, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime timeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHDataEntry2List pChangeList);
    }
}
