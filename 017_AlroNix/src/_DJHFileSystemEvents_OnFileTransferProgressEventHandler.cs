/*
 * Declares a handler delegate that receives the transfer job id, plus bytes copied and bytes total
 * as 32-bit ints, matching OnFileTransferProgress.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHFileSystemEvents_OnFileTransferProgressEventHandler(
                    [System.Runtime.InteropServices.In()] int lTransferJobId, 
                    [System.Runtime.InteropServices.In()] int lBytesCopied, 
                    [System.Runtime.InteropServices.In()] int lBytesTotal);
}
