/*
 * Reads the ATC type from a PLC spec code and decodes a 16-bit tool word into a tool kind and a
 * tool size. The kind comes from bits 8 to 15 and the size from the low byte, so one word can be
 * passed to both parsers. Each method locks MonitorObject before its try block, logs its arguments
 * and result through LogMessage in finally, and releases the lock there. Exceptions that a method
 * does not rethrow go to AllExceptionHandler; if that handler returns, the method returns a fixed
 * fallback.
 */
using System;
using System.Threading;
using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI 
{
	/// <summary>
	/// This class handle the ATC information. 
	/// This class inherit from the CBase class
	/// </summary>
	public class CATC : CBase
	{
		private int []	m_intToolNoMinorIndex;
		private int []	m_intToolAttributeMinorIndex;
		private int		m_intMaxPot;		
		private bool		m_blnSubMagazine;
		private bool		m_blnMultiMagazine;
		private bool		m_blnDualChainedMagazine;
		private bool		m_blnSingleChainMagazine;
		private bool		m_blnMatrixMagazine;
		private CTools		m_objTools;

		public CATC() : base("012", "CATC")
		{
		}
		//=========================================================================
		// Function:	GetATCType
		//
		// Purpose:		Get the ATC type of the system
		// Return:		ATCTypeEnum - value of the ATC type
		//=========================================================================
		public ATCTypeEnum GetATCType()
		{
			ATCTypeEnum enATCType	= default(ATCTypeEnum);	
            bool fcBool					= true;
			short	nMinorIndex = 7;
			short	nIndexInMinorIndex = 18;
			// The lock is taken before try so the finally always has a lock to release. Monitor is
			// reentrant, so a caller already holding MonitorObject is not blocked.
			Monitor.Enter(MonitorObject);
			string strLog		= "";
			string strDebug		= "";	
			string strSource	= "GetATCType";
			bool blnCatch				= false;
			strLog				= "";
			strDebug			= "";
			try
			{
				strLog			= strLog	+ "(";						
				strLog			+= ") - ";
				strDebug		+= string.Format("{0}", "get pot number containing registered tool number");
				// Reads index 18 within minor index 7 (index first, then minor index) and compares
				// it with true. Convert.ToInt32 turns that result into 0 or 1, so only the
				// ATCTypeEnum members valued 0 and 1 can come out.
				enATCType = (ATCTypeEnum)System.Convert.ToInt32(this.GetPLCSpecCode(nIndexInMinorIndex, nMinorIndex) == fcBool);

				return enATCType;
			}
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource, strLog, exc);
			}				
			finally
			{					
				strDebug		= strDebug		+ string.Format(" Return {0},", enATCType.ToString());
				
				LogMessage(strSource, strLog, strDebug, LoggingLevelEnum.logGet, blnCatch);
				Monitor.Exit(MonitorObject);
			}
            // Reached only when an exception went to AllExceptionHandler and the handler returned.
            return ATCTypeEnum.RandomATCType;
		}
		//=========================================================================
		// Function:	ParseToolKind
		//
		// Purpose:		Convert the tool value to Tool kind base on the enum value.		
		// Return:		ToolKindEnum - the enum value of Tool kind
		//=========================================================================
		private ToolKindEnum ParseToolKind(short nToolValue, string strSource, int intErrorCode)
		
		{
			Monitor.Enter(MonitorObject);

			int			nBinaryValue = 0;
			ToolKindEnum enToolKind		= ToolKindEnum.None;
			string		strLog			= "";
			string		strDebug		= "";	
			string		strErrMsg		= "";	
			string		strSource1		= "ParseToolKind";
			bool		blnCatch		= false;
			strLog						= "";
			strDebug					= "";
			try
			{
				strLog					= strLog		+ "(";
				strLog					= strLog		+ string.Format("nToolValue {0}", nToolValue.ToString());
				strLog					= strLog		+ ", ";
				strLog					= strLog		+ string.Format("strSource {0}", strSource);
				strLog					= strLog		+ ") - ";

				// The word arrives as a signed short, so adding 65536 restores its unsigned value.
				// For example, -32768 becomes 32768 (0x8000), which gives DummyTool.
				if (nToolValue < 0)
					nBinaryValue		= nToolValue + 65536;
				else
					nBinaryValue		= nToolValue;

				// The top nibble decides the kind only when it is exactly 0x4000, 0x1000, 0x2000
				// or 0x8000. Any other top nibble, such as 0x3000, falls through to bits 8 to 11.
				switch (nBinaryValue & 0xF000)
				{
					case 0x4000:
						enToolKind = ToolKindEnum.MagazineDummyPot;
						break;
					case 0x1000:
						enToolKind = ToolKindEnum.M_Tool;
						break;
					case 0x2000:
						enToolKind = ToolKindEnum.L_Tool;
						break;
					case 0x8000:
						enToolKind = ToolKindEnum.DummyTool;
						break;
					default:
						// Bit 11 gives SensorTool, either alone or with bit 8 or bit 9. Bit 8 or
						// bit 9 alone, or no bit, gives None. So 0x0812 is SensorTool, 0x3000 is
						// None and 0x0300 is rejected.
						switch (nBinaryValue & 0xF00)
						{
							case 0x800:
								enToolKind = ToolKindEnum.SensorTool;
								break;
							case 0x200:
								enToolKind = ToolKindEnum.None;
								break;
							case 0x100:
								enToolKind = ToolKindEnum.None;
								break;
							case 0x000:
								enToolKind = ToolKindEnum.None;
								break;
							case 0x800 + 0x200:
								enToolKind = ToolKindEnum.SensorTool;
								break;
							case 0x800 + 0x100:
								enToolKind = ToolKindEnum.SensorTool;
								break;
							default:
								strErrMsg = string.Format("Invalid tool kind value = {0}", nToolValue.ToString());
								// The error carries the caller's strSource, not this method's
								// name.
								ThrowAE(strSource, strErrMsg);
								enToolKind = ToolKindEnum.SensorTool;
								break;
						}
						break;
				}				
				
				// The raw word is swapped for the enum value so that the finally logs the kind's
				// name.
				nBinaryValue			= (int)enToolKind;
				return enToolKind;
			}
			catch (NotSupportedException)
			{
				// NotSupportedException and ApplicationException reach the caller unchanged and
				// bypass AllExceptionHandler. The finally still logs and unlocks.
				throw;
			}
			catch (ApplicationException)
			{
                throw;
			}
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource1, strLog, exc);
			}
			finally
			{					
				strDebug			= strDebug		+ string.Format(" Return {0},", Enum.GetName(typeof(ToolKindEnum), nBinaryValue)); 
				LogMessage(strSource1, strLog, strDebug, LoggingLevelEnum.logGet, blnCatch);
				Monitor.Exit(MonitorObject);
			}
			return ToolKindEnum.None;

		}
		//=========================================================================
		// Function:	ParseToolSize
		//
		// Purpose:		Convert the tool value to Tool size base on the enum value.
		// Return:		ToolSizeEnum - The value of the tool
		//=========================================================================
		private ToolSizeEnum ParseToolSize(short nToolValue, string strSource, int intErrorCode)
		{
			Monitor.Enter(MonitorObject);
			
			string		strLog		= "";
			string		strDebug	= "";	
			string		strErrMsg	= "";	
			string		strSource1	= "ParseToolSize";
			int			nBinaryValue= 0;
			ToolSizeEnum enToolSize	= ToolSizeEnum.None ;
			bool		blnCatch	= false;
			strLog					= "";
			strDebug				= "";
			try
			{
				strLog				= strLog		+ "(";
				strLog				= strLog		+ String.Format("nToolValue {0}", nToolValue.ToString());
				strLog				= strLog		+ ", ";
				strLog				= strLog		+ string.Format("strSource {0}", strSource);
				strLog				= strLog		+ ") - ";
				if (nToolValue < 0)
					nBinaryValue	= nToolValue + 65536;
				else
					nBinaryValue	= nToolValue;
				
				// The low byte must equal one listed value exactly, so combinations like 0x0C are
				// rejected. For example, the short -32640 becomes 0x8080, whose low byte 0x80
				// gives Standard; the high byte is left for ParseToolKind.
				switch (nBinaryValue & 0xFF)
				{
					case 0x00:
						enToolSize = ToolSizeEnum.None;
						break;
					case 0x04:
						enToolSize = ToolSizeEnum.SL_Tool;
						break;
					case 0x08:
						enToolSize = ToolSizeEnum.H_Tool;
						break;
					case 0x10:
						enToolSize = ToolSizeEnum.E_Tool;
						break;
					case 0x20:
						enToolSize = ToolSizeEnum.B_Tool;
						break;
					case 0x40:
						enToolSize = ToolSizeEnum.BR_Tool;
						break;
					case 0x80:
						enToolSize = ToolSizeEnum.Standard;
						break;
					default:
						strErrMsg = string.Format("Invalid tool size value = {0}", nToolValue.ToString());
						// The error is reported under the caller's strSource. If ThrowAE returns,
						// None is returned and the finally still runs.
						ThrowAE(strSource, strErrMsg);
						return ToolSizeEnum.None;
				}
				
				nBinaryValue					= (int)enToolSize;

				return enToolSize;
			}
			catch (NotSupportedException)
			{
				throw;
			}
			catch (ApplicationException)
			{
                throw;
			}
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource1, strLog, exc);
			}
			finally
			{					
				strDebug		= strDebug		+ string.Format(" Return {0},", Enum.GetName(typeof(ToolSizeEnum), nBinaryValue));
				
				LogMessage(strSource1, strLog, strDebug, LoggingLevelEnum.logGet, blnCatch);
				Monitor.Exit(MonitorObject);
			}

			return ToolSizeEnum.None;
		}
	}
}
