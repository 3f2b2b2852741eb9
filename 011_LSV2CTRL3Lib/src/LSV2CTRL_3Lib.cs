/*
 * Declares a managed view of a COM control reached through IDispatch. It has one call interface,
 * one event-source interface and nine delegate types that mirror the event methods. Calls on
 * _DLSV2ctl3 go through IDispatch::Invoke, and members that carry a DispId are dispatched by that
 * id. The id, not the member's position, decides what runs on the control. Strings cross as BSTRs,
 * DateTime values as OLE dates and bool as the COM boolean, with the interop marshaller doing each
 * conversion. Nothing here holds state or fixes an order of calls.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace LSV2CTRL_3Lib
{
	/// <summary>
	/// ComImport with this Guid binds the interface to an existing dispatch interface instead of
	/// defining a new one. FHidden hides it from type browsers. Because InterfaceIsIDispatch uses
	/// no vtable slots, reordering members changes nothing, while editing a DispId sends the call
	/// to a different member of the control.
	/// </summary>
	[ComImport]
	[Guid("56315096-E74E-4689-B57E-2CB336C258E7")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	[DefaultMember("_Port")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DLSV2ctl3
	{
		/// <summary>
		/// InternalCall together with ComImport leaves every body to the runtime's COM bridge, so
		/// none of these members can hold managed code. Each bool result arrives as the COM boolean
		/// and is converted by the marshaller.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(50)]
		bool ActivateProgram([MarshalAs(UnmanagedType.BStr)] string ProgramName);
		/// <summary>
		/// The ids here do not follow declaration order: this member is 65 right after 50. A new
		/// member must take its id from the control's type library, never from its place in this
		/// list.
		/// </summary>
		[DispId(65)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool Backup(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Source);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(52)]
		bool BreakTransfer();
		[DispId(37)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool ChangeDir([MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(42)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool Connect();
		[DispId(40)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool CopyFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);
		[DispId(39)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool DeleteDir([MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(35)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool DeleteFile([MarshalAs(UnmanagedType.BStr)] string FileName);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(43)]
		bool DisConnect();
		/// <summary>
		/// Extract shares the leading short Mode with Backup and Restore. A Mode above 32767 cannot
		/// be expressed in this 16-bit parameter.
		/// </summary>
		[DispId(69)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool Extract(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Source, [MarshalAs(UnmanagedType.BStr)] string Target);
		/// <summary>
		/// The BStr return makes the runtime copy the returned BSTR into a managed string and free
		/// the COM copy. A null BSTR comes back as a null string, so callers must test for null as
		/// well as empty.
		/// </summary>
		[DispId(41)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetDirData(short Type);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(51)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetFileData([MarshalAs(UnmanagedType.BStr)] string FileName, short Type);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(33)]
		bool Login([MarshalAs(UnmanagedType.BStr)] string KeyWord);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(34)]
		bool Logout([MarshalAs(UnmanagedType.BStr)] string KeyWord);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(38)]
		bool MakeDir([MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(68)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool OpenChatWindow(short Left, short Top, short Columns, short Rows, short Font, short Flags, [MarshalAs(UnmanagedType.BStr)] string Caption);
		[DispId(49)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool ProtectFile([MarshalAs(UnmanagedType.BStr)] string FileName, short Type);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(70)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ReceiveDNCInfo(short Type, int InfoPara);
		/// <summary>
		/// DataBuffer is passed by reference, so the control receives the address of one short
		/// owned by the caller. The declaration fixes no length for it, and the int result is
		/// whatever the control reports.
		/// </summary>
		[DispId(67)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int ReceiveDSPData(short Channel, [MarshalAs(UnmanagedType.BStr)] string ParaString, ref short DataBuffer);
		/// <summary>
		/// Has the same parameter shape as ReceiveDSPData but a separate DispId, 71, so the two
		/// differ only in which member of the control is invoked.
		/// </summary>
		[DispId(71)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int ReceiveDSPDataRaw(short Channel, [MarshalAs(UnmanagedType.BStr)] string ParaString, ref short DataBuffer);
		[DispId(44)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool ReceiveFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);
		/// <summary>
		/// StartDate and EndDate are marshalled as double-based OLE Automation dates. The time of
		/// day survives the trip, but DateTime.Kind does not, so local and UTC values are sent
		/// alike.
		/// </summary>
		[DispId(48)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool ReceiveLogFile([MarshalAs(UnmanagedType.BStr)] string FileName, DateTime StartDate, DateTime EndDate);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(73)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ReceiveMachineConstants([MarshalAs(UnmanagedType.BStr)] string Names);
		/// <summary>
		/// Address and Count are 16-bit. A caller narrowing a larger int in an unchecked context
		/// wraps it: 40000 becomes 40000 - 65536 = -25536 before the control sees it.
		/// </summary>
		[DispId(56)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ReceiveMemBlock(short Type, short Address, short Count);
		[DispId(63)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool ReceiveScreen([MarshalAs(UnmanagedType.BStr)] string FileName);
		/// <summary>
		/// Unlike the short positions elsewhere, StartLine is a 32-bit int, so line numbers above
		/// 32767 pass unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(62)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ReceiveTableLine([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string SQLQuery, int StartLine);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(74)]
		bool ReConnect();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(36)]
		bool RenameFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(66)]
		bool Restore(short Mode, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Selection);
		[DispId(60)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool RunProgram([MarshalAs(UnmanagedType.BStr)] string ProgramName, short RunMode);
		/// <summary>
		/// All five numeric selectors are 16-bit and only the last argument is a string, so
		/// argument order matters: swapping two shorts still compiles.
		/// </summary>
		[DispId(61)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SetEventMask(short Mode, short Class, short EventId, short Sender, short Priority, [MarshalAs(UnmanagedType.BStr)] string Type);
		[DispId(77)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SetFileTime([MarshalAs(UnmanagedType.BStr)] string FileName, DateTime FileTime);
		/// <summary>
		/// Value is a 32-bit int while Type stays 16-bit, matching the rest of the interface's use
		/// of short for selectors.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(75)]
		bool SetOverride(short Type, int Value);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(76)]
		bool SetPreset(int PresetEntry, [MarshalAs(UnmanagedType.BStr)] string PositionMC, [MarshalAs(UnmanagedType.BStr)] string PositionWC, [MarshalAs(UnmanagedType.BStr)] string BaseRotation);
		[DispId(57)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TestConnection(short Mode);
		[DispId(64)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitChatText([MarshalAs(UnmanagedType.BStr)] string Text);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(59)]
		bool TransmitDSPString(short Channel, [MarshalAs(UnmanagedType.BStr)] string CommandString);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(45)]
		bool TransmitFile([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string NewFileName);
		[DispId(54)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitGraphicsCommand(short Command, short ServerPort);
		/// <summary>
		/// Keycode is a full int, so codes wider than 16 bits can reach the control without
		/// narrowing.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(47)]
		bool TransmitKeycode(int Keycode);
		[DispId(72)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitMachineConstants([MarshalAs(UnmanagedType.BStr)] string Names, [MarshalAs(UnmanagedType.BStr)] string Values, int ExecutionFlags);
		[DispId(55)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitMemBlock(short Type, short Address, [MarshalAs(UnmanagedType.BStr)] string MemTable);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(46)]
		bool TransmitPlcCommand(int Command);
		[DispId(58)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitPlcString([MarshalAs(UnmanagedType.BStr)] string DataString);
		[DispId(53)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool TransmitSysCommand(int Command);
		/// <summary>
		/// This member returns void, unlike the bool members around it, so the caller gets no
		/// success flag back from this call.
		/// </summary>
		[DispId(78)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LogInformation([MarshalAs(UnmanagedType.BStr)] string InfoString);
		/// <summary>
		/// -552 is the standard OLE dispatch id reserved for a control's About box, which is why it
		/// sits outside the positive range used by the other members.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();
		/// <summary>
		/// These properties carry no DispId, so the runtime resolves them by name through
		/// IDispatch::GetIDsOfNames. Renaming one still compiles but fails at run time. Only
		/// IPAddress has a setter.
		/// </summary>
		string IPAddress { get; set; }
		string VersionNC { get; }
		string VersionOCX { get; }
		string VersionOPT { get; }
		string VersionPLC { get; }
		string VersionSIK { get; }
		string VersionTNC { get; }
	}
	/// <summary>
	/// Each delegate repeats the parameter list of the same-named method of _DLSV2ctl3Events.
	/// ComVisible(false) keeps these managed-only types out of anything exported to COM.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_ConnectionLostEventHandler();
	/// <summary>
	/// Data is a reference to one short passed beside DataLen. The signature gives Data no length
	/// of its own.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_DSPDataReceivedEventHandler(short Channel, int DataLen, ref short Data);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_DSPMsgReceivedEventHandler(short Channel, [MarshalAs(UnmanagedType.BStr)] string Message);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_EventReceivedEventHandler([MarshalAs(UnmanagedType.BStr)] string EventString);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_MsgErrorReceivedEventHandler(int ErrorNumber);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_NCMsgReceivedEventHandler(short Group, short Command, [MarshalAs(UnmanagedType.BStr)] string Message);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_PLCMsgReceivedEventHandler([MarshalAs(UnmanagedType.BStr)] string Message);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_PLCStatusReceivedEventHandler(int Status);
	[ComVisible(false)]
	public delegate void _DLSV2ctl3Events_TransferCompletedEventHandler(int TransferResult);

	/// <summary>
	/// This is the source interface that events arrive on. A managed sink implementing it is called
	/// purely by DispId. The nine ids 1 through 9 are each used exactly once, so none may be
	/// duplicated when editing.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[Guid("3C32988F-169A-4FDD-919D-6CE2AC4305CF")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DLSV2ctl3Events
	{
		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ConnectionLost();
		/// <summary>
		/// Mirrors the DSPDataReceived delegate exactly, including the by-reference short, so a
		/// handler can forward its arguments unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(8)]
		void DSPDataReceived(short Channel, int DataLen, ref short Data);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(4)]
		void DSPMsgReceived(short Channel, [MarshalAs(UnmanagedType.BStr)] string Message);
		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EventReceived([MarshalAs(UnmanagedType.BStr)] string EventString);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(6)]
		void MsgErrorReceived(int ErrorNumber);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(5)]
		void NCMsgReceived(short Group, short Command, [MarshalAs(UnmanagedType.BStr)] string Message);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		void PLCMsgReceived([MarshalAs(UnmanagedType.BStr)] string Message);
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void PLCStatusReceived(int Status);
		/// <summary>
		/// This method is declared last but has DispId 3. Its position has no effect because the
		/// control invokes sink methods by id alone.
		/// </summary>
		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void TransferCompleted(int TransferResult);
	}
}
