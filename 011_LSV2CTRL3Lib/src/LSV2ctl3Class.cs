/*
 * Declares a managed wrapper for a COM control. Creating the class asks COM for the object
 * registered under the given CLSID, and every extern member forwards to that object through the
 * interfaces the class implements. Strings cross the boundary as BSTRs, `bool` results as
 * automation booleans and `DateTime` values as automation dates. Most methods report success as
 * `bool`, and a few return strings or integers instead. The class has no managed fields, so any
 * state it has is held by the COM object. Events the object raises reach .NET handlers through the
 * source interface named on the class.
 */
namespace LSV2CTRL_3Lib {
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// `ComImport` with `Guid` means `new LSV2ctl3Class()` creates the COM object with that CLSID,
    /// so the COM server must be registered or construction throws a `COMException`. `FCanCreate`
    /// and `FControl` mark the type as creatable and as a control. `ClassInterfaceType.None` means
    /// no class interface is generated, so calls go through `_DLSV2ctl3` and `LSV2ctl3`. The
    /// `ComSourceInterfaces` value is a list of interface names separated by null characters and
    /// ended by two of them; it names only the events interface.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    [Guid("F9EE051D-C65D-4480-8E35-76F10FAB15C6")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("LSV2CTRL_3Lib._DLSV2ctl3Events\0\0")]
    [DefaultMember("_Port")]
    public class LSV2ctl3Class : _DLSV2ctl3, LSV2ctl3, _DLSV2ctl3Events_Event {

        /// <summary>
        /// Every method here uses the same pattern: `InternalCall` hands the call to the COM
        /// object, and `DispId` gives the dispatch number that identifies the member. `PreserveSig`
        /// keeps the declared return type as the value the object reports, so most failures show up
        /// as a false result rather than an exception. A `bool` result is carried as an automation
        /// boolean, where 0 means false and any other value is read as true.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(50)]
        public virtual extern bool ActivateProgram([MarshalAs(UnmanagedType.BStr)] string ProgramName);

        /// <summary>
        /// `Mode` is a `short`, so a caller holding an `int` must cast it, and values outside
        /// -32768 to 32767 wrap around rather than fail.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(65)]
        public virtual extern bool Backup(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Source);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(52)]
        public virtual extern bool BreakTransfer();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(37)]
        public virtual extern bool ChangeDir([MarshalAs(UnmanagedType.BStr)] string PathName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(42)]
        public virtual extern bool Connect();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(40)]
        public virtual extern bool CopyFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(39)]
        public virtual extern bool DeleteDir([MarshalAs(UnmanagedType.BStr)] string PathName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(35)]
        public virtual extern bool DeleteFile([MarshalAs(UnmanagedType.BStr)] string FileName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(43)]
        public virtual extern bool DisConnect();

        /// <summary>
        /// `Extract` takes separate `Source` and `Target` strings in addition to `FileName`, unlike
        /// `Backup` and `Restore`, which take only one string besides the file name.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(69)]
        public virtual extern bool Extract(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Source, [MarshalAs(UnmanagedType.BStr)] string Target);

        /// <summary>
        /// A `string` result is marshalled from a BSTR that the marshaller frees after copying it
        /// into a managed string, so the caller owns only the managed copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(41)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDirData(short Type);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(51)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetFileData([MarshalAs(UnmanagedType.BStr)] string FileName, short Type);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(33)]
        public virtual extern bool Login([MarshalAs(UnmanagedType.BStr)] string KeyWord);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(34)]
        public virtual extern bool Logout([MarshalAs(UnmanagedType.BStr)] string KeyWord);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(38)]
        public virtual extern bool MakeDir([MarshalAs(UnmanagedType.BStr)] string PathName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(68)]
        public virtual extern bool OpenChatWindow(short Left, short Top, short Columns, short Rows, short Font, short Flags, [MarshalAs(UnmanagedType.BStr)] string Caption);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(49)]
        public virtual extern bool ProtectFile([MarshalAs(UnmanagedType.BStr)] string FileName, short Type);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(70)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReceiveDNCInfo(short Type, int InfoPara);

        /// <summary>
        /// `DataBuffer` is passed by reference, so the control receives the address of the caller's
        /// `short` and can write through it; the method reports its outcome as an `int` rather than
        /// a `bool`.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(67)]
        public virtual extern int ReceiveDSPData(short Channel, [MarshalAs(UnmanagedType.BStr)] string ParaString, ref short DataBuffer);

        /// <summary>
        /// This method has the same signature as `ReceiveDSPData` but a different dispatch number,
        /// so the two are distinct members of the control and not overloads resolved by .NET.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(71)]
        public virtual extern int ReceiveDSPDataRaw(short Channel, [MarshalAs(UnmanagedType.BStr)] string ParaString, ref short DataBuffer);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(44)]
        public virtual extern bool ReceiveFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);

        /// <summary>
        /// `DateTime` arguments are marshalled as automation dates, which are days since 30
        /// December 1899 with the time as a fraction, so only values that format can represent
        /// reach the control unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(48)]
        public virtual extern bool ReceiveLogFile([MarshalAs(UnmanagedType.BStr)] string FileName, DateTime StartDate, DateTime EndDate);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(73)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReceiveMachineConstants([MarshalAs(UnmanagedType.BStr)] string Names);

        /// <summary>
        /// `Address` and `Count` are `short`, so an address such as 40000 must be cast and arrives
        /// as -25536; callers must agree with the control on how such values are read.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(56)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReceiveMemBlock(short Type, short Address, short Count);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(63)]
        public virtual extern bool ReceiveScreen([MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// `StartLine` is an `int` while most other numeric arguments here are `short`, so this
        /// value is not limited to the 16-bit range.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(62)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReceiveTableLine([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string SQLQuery, int StartLine);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(74)]
        public virtual extern bool ReConnect();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(36)]
        public virtual extern bool RenameFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(66)]
        public virtual extern bool Restore(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Selection);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(60)]
        public virtual extern bool RunProgram([MarshalAs(UnmanagedType.BStr)] string ProgramName, short RunMode);

        /// <summary>
        /// All five numeric filters are `short` and `Type` is a string. The mask set here decides
        /// which notifications reach the `EventReceived` handler below, as far as the control
        /// applies it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(61)]
        public virtual extern bool SetEventMask(short Mode, short Class, short EventId, short Sender, short Priority, [MarshalAs(UnmanagedType.BStr)] string Type);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(77)]
        public virtual extern bool SetFileTime([MarshalAs(UnmanagedType.BStr)] string FileName, DateTime FileTime);

        /// <summary>
        /// `Value` is an `int`, so it is not limited to the 16-bit range that applies to `Type`.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(75)]
        public virtual extern bool SetOverride(short Type, int Value);

        /// <summary>
        /// The three positions and the rotation are passed as strings, so their number format is
        /// decided by the control; `PresetEntry` selects the entry as an `int`.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(76)]
        public virtual extern bool SetPreset(int PresetEntry, [MarshalAs(UnmanagedType.BStr)] string PositionMC, [MarshalAs(UnmanagedType.BStr)] string PositionWC, [MarshalAs(UnmanagedType.BStr)] string BaseRotation);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(57)]
        public virtual extern bool TestConnection(short Mode);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(64)]
        public virtual extern bool TransmitChatText([MarshalAs(UnmanagedType.BStr)] string Text);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(59)]
        public virtual extern bool TransmitDSPString(short Channel, [MarshalAs(UnmanagedType.BStr)] string CommandString);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(45)]
        public virtual extern bool TransmitFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(54)]
        public virtual extern bool TransmitGraphicsCommand(short Command, short ServerPort);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(47)]
        public virtual extern bool TransmitKeycode(int Keycode);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(72)]
        public virtual extern bool TransmitMachineConstants([MarshalAs(UnmanagedType.BStr)] string Names, [MarshalAs(UnmanagedType.BStr)] string Values, int ExecutionFlags);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(55)]
        public virtual extern bool TransmitMemBlock(short Type, short Address, [MarshalAs(UnmanagedType.BStr)] string MemTable);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(46)]
        public virtual extern bool TransmitPlcCommand(int Command);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(58)]
        public virtual extern bool TransmitPlcString([MarshalAs(UnmanagedType.BStr)] string DataString);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(53)]
        public virtual extern bool TransmitSysCommand(int Command);

        /// <summary>
        /// This is one of only two methods with a `void` result, so a caller gets no indication of
        /// whether the information was accepted.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(78)]
        public virtual extern void LogInformation([MarshalAs(UnmanagedType.BStr)] string InfoString);

        /// <summary>
        /// Dispatch number -552 is the standard automation identifier for a control's About box.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        public virtual extern void AboutBox();

        /// <summary>
        /// The properties carry no `DispId` attributes of their own; their accessors are extern and
        /// resolved through the implemented interfaces. `IPAddress` is the only property that can
        /// be written.
        /// </summary>
        public virtual extern string IPAddress { get; set; }
        /// <summary>
        /// The version properties are read-only and return strings produced by the control.
        /// </summary>
        public virtual extern string VersionNC { get; }
        public virtual extern string VersionOCX { get; }
        public virtual extern string VersionOPT { get; }
        public virtual extern string VersionPLC { get; }
        public virtual extern string VersionSIK { get; }
        public virtual extern string VersionTNC { get; }

        /// <summary>
        /// Each extern event's add and remove accessors subscribe to the COM object's connection
        /// point through `_DLSV2ctl3Events_Event`. A handler is called when the object fires the
        /// matching event, on whatever thread COM uses to deliver it, so handlers that touch UI
        /// state may need to marshal back to the UI thread.
        /// </summary>
        public virtual extern event _DLSV2ctl3Events_ConnectionLostEventHandler ConnectionLost;
        public virtual extern event _DLSV2ctl3Events_DSPDataReceivedEventHandler DSPDataReceived;
        public virtual extern event _DLSV2ctl3Events_DSPMsgReceivedEventHandler DSPMsgReceived;
        public virtual extern event _DLSV2ctl3Events_EventReceivedEventHandler EventReceived;
        public virtual extern event _DLSV2ctl3Events_MsgErrorReceivedEventHandler MsgErrorReceived;
        public virtual extern event _DLSV2ctl3Events_NCMsgReceivedEventHandler NCMsgReceived;
        public virtual extern event _DLSV2ctl3Events_PLCMsgReceivedEventHandler PLCMsgReceived;
        public virtual extern event _DLSV2ctl3Events_PLCStatusReceivedEventHandler PLCStatusReceived;
        /// <summary>
        /// Because transfer methods return `bool` directly, this event is the separate path by
        /// which the control signals that a transfer has completed.
        /// </summary>
        public virtual extern event _DLSV2ctl3Events_TransferCompletedEventHandler TransferCompleted;
    }
}
