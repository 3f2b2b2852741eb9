/*
 * Declares COM callback interfaces that native code calls through IUnknown-based vtables, plus
 * managed delegate types whose parameter lists match those callbacks. Native callers reach each
 * interface method by slot, in declaration order, so the layout of every interface here must match
 * the native definition exactly. The delegates are hidden from COM and give managed code typed
 * handler signatures for the same arguments.
 */
namespace AlroNix
{
    using System;
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IJHDiagnosticsEvents_OnServiceFileCreatedEventHandler([In, MarshalAs(UnmanagedType.Error)] int result);

    /// <summary>
    /// Declaration order fixes the vtable slots, so reordering or inserting methods shifts every
    /// later slot and breaks calls from native code.
    /// </summary>
    [ComImport, Guid("0FA1289F-60AC-4B52-B1AF-E3B9B355F2D8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHErrorEvents
    {
        /// <summary>
        /// The BStr argument is converted to a managed string for the call, while the number and
        /// channel arrive as plain ints.
        /// </summary>
        void OnError([In] DNC_ERROR_GROUP errorGroup, [In] int lErrorNumber, [In] DNC_ERROR_CLASS errorClass, [In, MarshalAs(UnmanagedType.BStr)] string bstrError, [In] int lChannel);
        void OnErrorCleared([In] int lErrorNumber, [In] int lChannel);
    }

    [ComImport, Guid("FC0AB8A3-D32A-42F5-9FF1-8320EDF81E26"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHErrorEvents2 : _IJHErrorEvents
    {
        /// <summary>
        /// COM interop does not carry base interface slots into a derived interface. The inherited
        /// methods are therefore redeclared with new, first and in base order, before the added
        /// ones.
        /// </summary>
        new void OnError([In] DNC_ERROR_GROUP errorGroup, [In] int lErrorNumber, [In] DNC_ERROR_CLASS errorClass, [In, MarshalAs(UnmanagedType.BStr)] string bstrError, [In] int lChannel);
        new void OnErrorCleared([In] int lErrorNumber, [In] int lChannel);
        /// <summary>
        /// The entry arrives as an interface pointer and reaches managed code wrapped in a runtime
        /// callable wrapper.
        /// </summary>
        void OnError2([In, MarshalAs(UnmanagedType.Interface)] JHErrorEntry a_pErrorEntry);
        void OnErrorCleared2([In, MarshalAs(UnmanagedType.Interface)] JHErrorEntry a_pErrorEntry);
    }

    [ComVisible(false)]
    public delegate void _IJHErrorEvents2_OnError2EventHandler([In, MarshalAs(UnmanagedType.Interface)] JHErrorEntry a_pErrorEntry);

    [ComVisible(false)]
    public delegate void _IJHErrorEvents2_OnErrorCleared2EventHandler([In, MarshalAs(UnmanagedType.Interface)] JHErrorEntry a_pErrorEntry);

    [ComVisible(false)]
    public delegate void _IJHErrorEvents_OnErrorClearedEventHandler([In] int lErrorNumber, [In] int lChannel);

    /// <summary>
    /// It has the same signature as the delegate above, so one handler method can be bound to
    /// either type.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IJHErrorEvents_OnErrorClearedEventHandler_2([In] int lErrorNumber, [In] int lChannel);

    [ComVisible(false)]
    public delegate void _IJHErrorEvents_OnErrorEventHandler([In] DNC_ERROR_GROUP errorGroup, [In] int lErrorNumber, [In] DNC_ERROR_CLASS errorClass, [In, MarshalAs(UnmanagedType.BStr)] string bstrError, [In] int lChannel);

    [ComVisible(false)]
    public delegate void _IJHErrorEvents_OnErrorEventHandler_2([In] DNC_ERROR_GROUP errorGroup, [In] int lErrorNumber, [In] DNC_ERROR_CLASS errorClass, [In, MarshalAs(UnmanagedType.BStr)] string bstrError, [In] int lChannel);

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("712B7AFC-B5C8-4852-BE83-CA7B14A19133")]
    public interface _IJHFileSystemEvents
    {
        /// <summary>
        /// hErrorCode is a plain int with no HRESULT marshaling attribute, so the raw value is
        /// passed through as is.
        /// </summary>
        void OnFileTransferEnd([In] int lTransferJobId, [In] int hErrorCode);
        /// <summary>
        /// Both byte counts are signed 32-bit values, so the reported sizes can reach at most
        /// 2,147,483,647 bytes.
        /// </summary>
        void OnFileTransferProgress([In] int lTransferJobId, [In] int lBytesCopied, [In] int lBytesTotal);
        void OnFileChanged([In, MarshalAs(UnmanagedType.BStr)] string bstrFileName);
    }

    [ComVisible(false)]
    public delegate void _IJHFileSystemEvents_OnFileTransferEndEventHandler([In] int lTransferJobId, [In] int hErrorCode);

    [ComVisible(false)]
    public delegate void _IJHFileSystemEvents_OnFileTransferProgressEventHandler([In] int lTransferJobId, [In] int lBytesCopied, [In] int lBytesTotal);

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("F2BBDFA1-5448-4CA2-98ED-891FBD86D391")]
    public interface _IJHMachineEvents2
    {
        /// <summary>
        /// The @ prefix lets the C# keyword event serve as the parameter name.
        /// </summary>
        void OnStateChanged([In] DNC_EVT_STATE @event);
    }

    [ComImport, TypeLibType((short)0x10), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("E528F03F-F6B0-4437-B962-6FD5E2E9BD1E")]
    public interface _IJHMachineEvents2Internal : _IJHMachineEvents2
    {
        /// <summary>
        /// It is redeclared with new so the derived interface keeps the base slot at the same
        /// vtable position.
        /// </summary>
        new void OnStateChanged([In] DNC_EVT_STATE @event);
    }

    [ComVisible(false)]
    public delegate void _IJHMachineEvents2_OnStateChangedEventHandler([In] DNC_EVT_STATE @event);

    [ComImport, Guid("C54463C4-F918-4743-86CC-23D004848691"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHPlcEvents
    {
        /// <summary>
        /// Both arrays are passed by reference as System.Array, which COM interop marshals as
        /// SAFEARRAYs.
        /// </summary>
        void OnPlcData([In, MarshalAs(UnmanagedType.BStr)] string bstrPlcString, [In] ref Array ppsalPlcMarkers, [In] ref Array ppsalPlcDWords);
    }

    [ComImport, Guid("750585F1-59F3-425C-AEA0-97C1E971A9F0"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHRemoteErrorEvents
    {
        void OnRemoveRequest([In, MarshalAs(UnmanagedType.Interface)] JHRemoteErrorEntry pRemoteErrorEntry);
    }

    [ComVisible(false)]
    public delegate void _IJHRemoteErrorEvents_OnRemoveRequestEventHandler([In, MarshalAs(UnmanagedType.Interface)] JHRemoteErrorEntry pRemoteErrorEntry);

    /// <summary>
    /// This delegate takes no arguments, so its callback signals only that the event occurred.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IJHTestEvents_OnRequestUnlockKeyboardEventHandler();

    [ComImport, Guid("2BD4BC84-733A-47ED-9D99-355014E101C8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHTraceEvents
    {
        /// <summary>
        /// Both trace callbacks are parameterless, and the delegates below share that empty
        /// signature.
        /// </summary>
        void OnTraceDataAvailable();
        void OnTracingAborted();
    }

    [ComVisible(false)]
    public delegate void _IJHTraceEvents_OnTraceDataAvailableEventHandler();

    [ComVisible(false)]
    public delegate void _IJHTraceEvents_OnTracingAbortedEventHandler();
}
