using System.Runtime.InteropServices;

namespace LSV2CTRL_3Lib
{
	/// <summary>
	/// The control's coclass interface: its dispatch interface and its events.
	/// </summary>
	[ComImport]
	[Guid("56315096-E74E-4689-B57E-2CB336C258E7")]
	[CoClass(typeof(LSV2ctl3Class))]
	public interface LSV2ctl3 : _DLSV2ctl3, _DLSV2ctl3Events_Event
	{
	}

	/// <summary>
	/// The events of _DLSV2ctl3Events as .NET events; _DLSV2ctl3Events_EventProvider connects them to the control.
	/// </summary>
	[ComEventInterface(typeof(_DLSV2ctl3Events), typeof(_DLSV2ctl3Events_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _DLSV2ctl3Events_Event
	{
		event _DLSV2ctl3Events_ConnectionLostEventHandler ConnectionLost;
		event _DLSV2ctl3Events_DSPDataReceivedEventHandler DSPDataReceived;
		event _DLSV2ctl3Events_DSPMsgReceivedEventHandler DSPMsgReceived;
		event _DLSV2ctl3Events_EventReceivedEventHandler EventReceived;
		event _DLSV2ctl3Events_MsgErrorReceivedEventHandler MsgErrorReceived;
		event _DLSV2ctl3Events_NCMsgReceivedEventHandler NCMsgReceived;
		event _DLSV2ctl3Events_PLCMsgReceivedEventHandler PLCMsgReceived;
		event _DLSV2ctl3Events_PLCStatusReceivedEventHandler PLCStatusReceived;
		event _DLSV2ctl3Events_TransferCompletedEventHandler TransferCompleted;
	}
}
