/*
 * Three sealed sink classes take callbacks through event interfaces and pass each one on, with its
 * arguments unchanged, to a matching public delegate field. Each callback method checks its own
 * field and returns doing nothing when it is null, so an event with no handler attached is dropped
 * rather than raising an error. Each class also holds an integer cookie field that its constructor
 * sets to zero.
 */
using System.Runtime.InteropServices;

namespace AlroNix
{
    /// <summary>
    /// ClassInterfaceType.None means COM clients see this type only through the interfaces it
    /// implements, and FHidden hides it from type library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IJHAxesPositionStreamingEvents_SinkHelper : _IJHAxesPositionStreamingEvents
    {
        /// <summary>
        /// Starts at zero, and nothing in this class assigns or reads it afterwards.
        /// </summary>
        public int m_dwCookie;
        public _IJHAxesPositionStreamingEvents_OnAxesPositionsAvailableEventHandler m_OnAxesPositionsAvailableDelegate;

        public void OnAxesPositionsAvailable()
        {
            if (this.m_OnAxesPositionsAvailableDelegate == null)
                return;
            // The handler receives no arguments, so it learns only that positions are available,
            // not their values.
            this.m_OnAxesPositionsAvailableDelegate();
        }

        /// <summary>
        /// Internal, so only code in this assembly can create a sink, and no callback reaches a
        /// handler until a delegate field is assigned.
        /// </summary>
        internal _IJHAxesPositionStreamingEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnAxesPositionsAvailableDelegate = null;
        }
    }

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IJHErrorEvents2_SinkHelper : _IJHErrorEvents2
    {
        public int m_dwCookie;
        public _IJHErrorEvents_OnErrorEventHandler m_OnErrorDelegate;
        public _IJHErrorEvents_OnErrorClearedEventHandler m_OnErrorClearedDelegate;
        /// <summary>
        /// OnError2 and OnErrorCleared2 pass one JHErrorEntry instead of separate group, number,
        /// class, text and index arguments, and each has its own field, so a handler set for one
        /// style does not receive the other.
        /// </summary>
        public _IJHErrorEvents2_OnError2EventHandler m_OnError2Delegate;
        public _IJHErrorEvents2_OnErrorCleared2EventHandler m_OnErrorCleared2Delegate;

        public void OnError(DNC_ERROR_GROUP DNCErrorGroup, int ErrorNo, DNC_ERROR_CLASS ErrorClass, string ErrorString, int Index)
        {
            if (this.m_OnErrorDelegate == null)
                return;
            this.m_OnErrorDelegate(DNCErrorGroup, ErrorNo, ErrorClass, ErrorString, Index);
        }

        public void OnErrorCleared(int ErrorIndex, int Options)
        {
            if (this.m_OnErrorClearedDelegate == null)
                return;
            this.m_OnErrorClearedDelegate(ErrorIndex, Options);
        }

        public void OnError2(JHErrorEntry pError)
        {
            if (this.m_OnError2Delegate == null)
                return;
            this.m_OnError2Delegate(pError);
        }

        public void OnErrorCleared2(JHErrorEntry pError)
        {
            if (this.m_OnErrorCleared2Delegate == null)
                return;
            this.m_OnErrorCleared2Delegate(pError);
        }

        internal _IJHErrorEvents2_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnErrorDelegate = null;
            this.m_OnErrorClearedDelegate = null;
            this.m_OnError2Delegate = null;
            this.m_OnErrorCleared2Delegate = null;
        }
    }

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DJHFileSystemEvents_SinkHelper : _DJHFileSystemEvents
    {
        public int m_dwCookie;
        public _DJHFileSystemEvents_OnFileTransferEndEventHandler m_OnFileTransferEndDelegate;
        public _DJHFileSystemEvents_OnFileTransferProgressEventHandler m_OnFileTransferProgressDelegate;
        public _DJHFileSystemEvents_OnFileChangedEventHandler m_OnFileChangedDelegate;

        public void OnFileTransferEnd(int TransferResult, int OSERRCode)
        {
            if (this.m_OnFileTransferEndDelegate == null)
                return;
            this.m_OnFileTransferEndDelegate(TransferResult, OSERRCode);
        }

        /// <summary>
        /// The handler gets total bytes to transfer, bytes read and the result, and works out
        /// progress itself, so 512 of 2048 bytes is a quarter.
        /// </summary>
        public void OnFileTransferProgress(int TotalBytesToTransfer, int TotalBytesRead, int TransferResult)
        {
            if (this.m_OnFileTransferProgressDelegate == null)
                return;
            this.m_OnFileTransferProgressDelegate(TotalBytesToTransfer, TotalBytesRead, TransferResult);
        }

        public void OnFileChanged(string Filename)
        {
            if (this.m_OnFileChangedDelegate == null)
                return;
            this.m_OnFileChangedDelegate(Filename);
        }

        internal _DJHFileSystemEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnFileTransferEndDelegate = null;
            this.m_OnFileTransferProgressDelegate = null;
            this.m_OnFileChangedDelegate = null;
        }
    }
}
