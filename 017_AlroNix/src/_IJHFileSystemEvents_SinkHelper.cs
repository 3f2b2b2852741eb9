/*
 * Forwards the three file system event calls of _IJHFileSystemEvents (transfer end, transfer
 * progress and file change), each to its own public delegate field. Any call whose field is null
 * does nothing. The two transfer events both carry a transferId parameter, passed through
 * unchanged.
 */
namespace AlroNix
{

[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
public sealed class _IJHFileSystemEvents_SinkHelper : _IJHFileSystemEvents
{
    public _IJHFileSystemEvents_OnFileTransferEndEventHandler m_OnFileTransferEndDelegate;
    public _IJHFileSystemEvents_OnFileTransferProgressEventHandler m_OnFileTransferProgressDelegate;
    public _IJHFileSystemEvents_OnFileChangedEventHandler m_OnFileChangedDelegate;
    public int m_dwCookie;

    public void OnFileTransferEnd(int transferId, int result)
    {
        if (!(m_OnFileTransferEndDelegate == null))
        {
            m_OnFileTransferEndDelegate(transferId, result);
            return;
        }
    }

    /// <summary>
    /// bytesDone and bytesTotal pass through unchanged, so any ratio (for example, 512 of 2048
    /// meaning a quarter done) is left to the handler. The handler must also deal with a bytesTotal
    /// of zero itself.
    /// </summary>
    public void OnFileTransferProgress(int transferId, int bytesDone, int bytesTotal)
    {
        if (!(m_OnFileTransferProgressDelegate == null))
        {
            m_OnFileTransferProgressDelegate(transferId, bytesDone, bytesTotal);
            return;
        }
    }

    public void OnFileChanged(string path)
    {
        if (!(m_OnFileChangedDelegate == null))
        {
            m_OnFileChangedDelegate(path);
            return;
        }
    }

    internal _IJHFileSystemEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnFileTransferEndDelegate = (_IJHFileSystemEvents_OnFileTransferEndEventHandler)null;
        m_OnFileTransferProgressDelegate = (_IJHFileSystemEvents_OnFileTransferProgressEventHandler)null;
        m_OnFileChangedDelegate = (_IJHFileSystemEvents_OnFileChangedEventHandler)null;
    }
}

}
