/*
 * Declares the dispatch COM event interface for file transfers and file changes. The transfer
 * callbacks share an int job id, so progress and end events can be tied to the same job.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHFileSystemEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("89E4E1C9-880F-41FF-8A1E-442AF64BFC57")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHFileSystemEvents {
        
        /// <summary>
        /// hErrorCode is declared as a plain int without HRESULT marshaling, so the handler
        /// interprets its value itself.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnFileTransferEnd(
                    [System.Runtime.InteropServices.InAttribute()] int lTransferJobId, 
                    [System.Runtime.InteropServices.InAttribute()] int hErrorCode);
        
        /// <summary>
        /// Byte counts are 32-bit ints, so the fraction done is lBytesCopied divided by lBytesTotal
        /// in floating point; for example, 512 of 2048 gives 0.25. A zero total would divide by
        /// zero.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnFileTransferProgress(
                    [System.Runtime.InteropServices.InAttribute()] int lTransferJobId, 
                    [System.Runtime.InteropServices.InAttribute()] int lBytesCopied, 
                    [System.Runtime.InteropServices.InAttribute()] int lBytesTotal);
        
        /// <summary>
        /// Reports only the name of the changed file, as a BSTR marshaled to a string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnFileChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);
    }
}
