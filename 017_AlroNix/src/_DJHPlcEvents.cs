/*
 * Declares a dispatch COM event interface that delivers PLC data as one string plus two arrays
 * passed by reference.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHPlcEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("41719C98-9FFC-48EE-ACC9-4D80EC6D1F9D")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHPlcEvents {
        
        /// <summary>
        /// Both arrays arrive as SAFEARRAYs by reference, so element types and bounds come from the
        /// arrays at runtime, not from this signature. Read them through System.Array methods
        /// rather than assuming a zero lower bound.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnPlcData(
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrPlcString, 
                    [System.Runtime.InteropServices.InAttribute()] ref System.Array ppsalPlcMarkers, 
                    [System.Runtime.InteropServices.InAttribute()] ref System.Array ppsalPlcDWords);
    }
}
