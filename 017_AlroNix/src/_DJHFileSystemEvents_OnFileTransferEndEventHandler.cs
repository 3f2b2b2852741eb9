/*
 * Declares a handler delegate that takes the transfer job id and an int error code, matching
 * OnFileTransferEnd.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHFileSystemEvents_OnFileTransferEndEventHandler(
                    [System.Runtime.InteropServices.In()] int lTransferJobId, 
                    [System.Runtime.InteropServices.In()] int hErrorCode);
}
