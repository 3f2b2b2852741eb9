/*
 * Receives the callbacks of the _DLSV2ctl3Events interface and forwards each one, with its
 * arguments unchanged, to the delegate in the matching public field. The constructor starts every
 * delegate field as null, and other code assigns the handlers. A callback whose field is still
 * null returns without doing anything. Apart from these delegates, the only state is m_dwCookie,
 * which starts at 0.
 */
namespace LSV2CTRL_3Lib
{
	// Involved imports
	using System.Runtime;
	using System.Runtime.InteropServices;
	using System.Runtime.ConstrainedExecution;
	using System.Security;
	using stdole;

/// <summary>
/// ClassInterfaceType.None stops COM from getting a generated class interface, so only the
/// implemented event interface is exposed; FHidden hides the type in type library browsers.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]	[TypeLibType(TypeLibTypeFlags.FHidden)]
public sealed class _DLSV2ctl3Events_SinkHelper: _DLSV2ctl3Events
{
		
		public int m_dwCookie;
		
		
		/// <summary>
		/// Each callback reads its field when it runs, so assigning or clearing a delegate takes
		/// effect from the next callback on.
		/// </summary>
		public _DLSV2ctl3Events_ConnectionLostEventHandler m_ConnectionLostDelegate;
		
		public _DLSV2ctl3Events_DSPDataReceivedEventHandler m_DSPDataReceivedDelegate;
		
		public _DLSV2ctl3Events_DSPMsgReceivedEventHandler m_DSPMsgReceivedDelegate;
		
		public _DLSV2ctl3Events_EventReceivedEventHandler m_EventReceivedDelegate;
		
		public _DLSV2ctl3Events_MsgErrorReceivedEventHandler m_MsgErrorReceivedDelegate;
		
		public _DLSV2ctl3Events_NCMsgReceivedEventHandler m_NCMsgReceivedDelegate;
		
		public _DLSV2ctl3Events_PLCMsgReceivedEventHandler m_PLCMsgReceivedDelegate;
		
		public _DLSV2ctl3Events_PLCStatusReceivedEventHandler m_PLCStatusReceivedDelegate;
		
		public _DLSV2ctl3Events_TransferCompletedEventHandler m_TransferCompletedDelegate;
		
		
		public void ConnectionLost()
		{
			if (m_ConnectionLostDelegate != null)
			{
				m_ConnectionLostDelegate.Invoke();
				return;
			}
		}
		
		
		/// <summary>
		/// c is passed by reference, so a value the handler writes to c goes back to whoever called
		/// DSPDataReceived.
		/// </summary>
		public void DSPDataReceived(short a, int b, ref short c)
		{
			if (m_DSPDataReceivedDelegate != null)
			{
				m_DSPDataReceivedDelegate.Invoke(a, b, ref c);
				return;
			}
		}
		
		
		public void DSPMsgReceived(short a, string b)
		{
			if (m_DSPMsgReceivedDelegate != null)
			{
				m_DSPMsgReceivedDelegate.Invoke(a, b);
				return;
			}
		}
		
		
		public void EventReceived(string a)
		{
			if (m_EventReceivedDelegate != null)
			{
				m_EventReceivedDelegate.Invoke(a);
				return;
			}
		}
		
		
		public void MsgErrorReceived(int a)
		{
			if (m_MsgErrorReceivedDelegate != null)
			{
				m_MsgErrorReceivedDelegate.Invoke(a);
				return;
			}
		}
		
		
		public void NCMsgReceived(short a, short b, string c)
		{
			if (m_NCMsgReceivedDelegate != null)
			{
				m_NCMsgReceivedDelegate.Invoke(a, b, c);
				return;
			}
		}
		
		
		public void PLCMsgReceived(string a)
		{
			if (m_PLCMsgReceivedDelegate != null)
			{
				m_PLCMsgReceivedDelegate.Invoke(a);
				return;
			}
		}
		
		
		public void PLCStatusReceived(int a)
		{
			if (m_PLCStatusReceivedDelegate != null)
			{
				m_PLCStatusReceivedDelegate.Invoke(a);
				return;
			}
		}
		
		
		public void TransferCompleted(int a)
		{
			if (m_TransferCompletedDelegate != null)
			{
				m_TransferCompletedDelegate.Invoke(a);
				return;
			}
		}
		
		
		
		
		/// <summary>
		/// Internal, so only code in the same assembly can create a sink; the explicit assignments
		/// repeat the default values that fields already get.
		/// </summary>
		internal _DLSV2ctl3Events_SinkHelper()
			: base()
		{
			m_dwCookie = 0;
			m_ConnectionLostDelegate = null;
			m_DSPDataReceivedDelegate = null;
			m_DSPMsgReceivedDelegate = null;
			m_EventReceivedDelegate = null;
			m_MsgErrorReceivedDelegate = null;
			m_NCMsgReceivedDelegate = null;
			m_PLCMsgReceivedDelegate = null;
			m_PLCStatusReceivedDelegate = null;
			m_TransferCompletedDelegate = null;
			return;
		}
}
}
