using System;
using System.Threading;
using System.IO;
using System.Diagnostics;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;
using Microsoft.Win32;

namespace Lorvelio.CLDATAPI.DataAPI
{
	public abstract partial class CBase : IDisposable
	{
		/// <summary>
		/// Per-instance lock taken by most helpers below. Monitor is reentrant, so a locked helper
		/// can call another locked helper on the same thread. It serialises calls on one object
		/// only, while the static fields are shared by all instances.
		/// </summary>
		protected object MonitorObject = new object();
		protected static object IOLocking;
		protected short m_nSubSystem;
		protected string m_strClassName;
		protected string m_strClassId;
		/// <summary>
		/// Unit selector read by every ConvertUnit* helper: a value greater than zero means inch
		/// data, so values are divided or multiplied by 25.4. Zero or a negative value leaves them
		/// metric.
		/// </summary>
		protected int m_intDataUnit = 0;
		/// <summary>
		/// Composite format with four slots, where {1} appears twice, e.g. the name, the limit pair
		/// and the value that was applied.
		/// </summary>
		protected string m_strSettingValueIsOutOfRange = "'{0}' has been out of setting range for '{1},{2}'. {1} value is set to {3}.";	
		/// <summary>
		/// Starts at NC_RUN. In the code shown it only feeds the log text in IsValidSubSystem,
		/// where it goes through Enum.GetName.
		/// </summary>
		protected int m_intCurrentSubSystem = (int)Enumerations.SubSystemEnum.NC_RUN;
		/// <summary>
		/// Static, so SetMicronOption changes it for every instance at once, together with the four
		/// decimal and conversion fields below.
		/// </summary>
		protected static bool m_blnMicronOption;

		/// <summary>
		/// Rounding precision and scale factors, set only as a group by SetMicronOption. Each
		/// conversion unit equals ten to the power of the matching decimals (1000 for 3, 10000 for
		/// 4, 100000 for 5).
		/// </summary>
		protected static int m_intMetricDecimals;
		protected static int m_intInchDecimals;
		protected static int m_intMetricConversionUnit;
		protected static int m_intInchConversionUnit;
		/// <summary>
		/// Table indexed by the numeric SubSystemEnum value in IsValidSubSystem, where an entry of
		/// 0 marks a valid subsystem. It must be assigned, with at least NC_CR + 1 entries, before
		/// that check runs, or the index throws.
		/// </summary>
		protected static int[] m_intValidatedSubSystem;		

		protected static int m_intMultiEdgesAngleToolSpec;
		protected static int m_intToolIDMaxToolPot;
		protected static int m_intVTRSpec;
		protected static bool m_blnMultiBaseToolSpec;
		protected static bool m_bln8DigitsToolIDSpec;
		/// <summary>
		/// Returned as is by IsNewerControls.
		/// </summary>
		protected static bool m_blnNewerControls;
		/// <summary>
		/// Splits control types above the P300M group into special and standard ones for
		/// CheckSpecialControlType and CheckStandardControlType.
		/// </summary>
		protected static bool m_blnSpecialControlType;
		protected static bool m_blnInit = false;
		protected static bool m_blnXAxisCoordinateSystem;
		/// <summary>
		/// Read together with m_blnTMIM by IsLTMIMSpecOn, which is true when either flag is set.
		/// </summary>
		protected static bool m_blnLTIM;
		protected static bool m_blnTMIM;
		protected static bool m_blnMultiTool;
		protected static bool m_bln2SPmachine;

		private static int m_intMachineSerial;
		/// <summary>
		/// Shared licence manager that CheckFeatures calls CheckOut on. It must exist before
		/// CheckFeatures runs.
		/// </summary>
		private static Lorvelio.Licensing.CLicenseMgr m_objLicensingMgr;
		/// <summary>
		/// Name, version and label fields are reused scratch storage: CheckFeatures overwrites all
		/// three before each feature check.
		/// </summary>
		private String m_strFeatureName = null;
		private String m_strFeatureVersion = null;
		private String m_strFeatureLabel = null;
		private String m_strLicenseFilePath = null;
		/// <summary>
		/// Static licence state that is neither set nor read by the code shown here.
		/// </summary>
		private static bool m_blnValidLicense = false;
		/// <summary>
		/// Shared logging sink used by LogMessage and LogExceptionMessage. Both dereference it
		/// without a null check, so it must be set before any helper logs.
		/// </summary>
		private static Lorvelio.ApiLog2.CApiLog m_objLoggingService;
		/// <summary>
		/// Per-instance threshold. LogMessage writes only when this value is numerically at least
		/// the requested level, and logExceptionMessage output ignores it.
		/// </summary>
		private Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum m_enLoggingLevel = Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum.logNone;
		/// <summary>
		/// Static control type, compared by numeric enum order in the ValidateControlType overloads
		/// and Check*ControlType helpers, and by bitwise AND in the ValidateLevelEnum.All case.
		/// </summary>
		private static Lorvelio.CLDATAPI.Enumerations.ControlTypeEnum m_enControlType;		
		private static String m_strLoggingName = null;
		/// <summary>
		/// Log name handed to every m_objLoggingService.Log call as its first argument.
		/// </summary>
		private static String m_strFullLoggingName = null;
		private static bool m_blnValidateDependencyFiles = false;
		/// <summary>
		/// Prefixed to every non-error LogMessage text. The three-argument LogMessage overload logs
		/// it as the whole message.
		/// </summary>
		private string  m_strEntryAssembly;
		/// <summary>
		/// Static switch that is neither set nor read by the code shown here.
		/// </summary>
		private static bool m_blnCheckFeatures = false;
		/// <summary>
		/// List that CheckFeatures appends to: a false placeholder at index 0, then one bool per
		/// licensed feature in a fixed order, so indexes are positional.
		/// </summary>
		private static ArrayList m_arMasterFunctionList;
		/// <summary>
		/// Array that ValidateFunction and ValidateFeatureSet index. Array.GetValue throws
		/// IndexOutOfRangeException for a bad index, and Convert.ToBoolean turns a null element
		/// into false.
		/// </summary>
		private Array m_arFunctionList = null;
		private int m_intNCMajor = 0;
		private int m_intNCMinor = 0;
		private int m_intNCBuild = 0;
		private int m_intNCRevision = 0;
		private double m_dblNCMajorVersion;
		private double m_dblNCMinorVersion;

		/// <summary>
		/// Empty hook for the dispose pattern: derived classes override it to release their
		/// resources, and Dispose() always passes true.
		/// </summary>
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
		}
		public void Dispose()
		{
			this.Dispose(true);
			// Tells the runtime no finalizer call is needed once Dispose has run.
			GC.SuppressFinalize(this);
		}

		//**************************************************************
		// Public Method
		//**************************************************************
	    public Enumerations.LoggingLevelEnum GetLoggingLevel()
		{
			// Reads the level without taking MonitorObject, unlike the setters below.
			return( m_enLoggingLevel );
		}
		public void SetLoggingLevelToGet()
		{
			// Each level setter takes the instance lock only for the single assignment.
			Monitor.Enter(MonitorObject);
			m_enLoggingLevel = Enumerations.LoggingLevelEnum.logGet;			
			Monitor.Exit(MonitorObject);
		}
		public void SetLoggingLevelToSet()
		{
			Monitor.Enter(MonitorObject);
			m_enLoggingLevel = Enumerations.LoggingLevelEnum.logSet;			
			Monitor.Exit(MonitorObject);
		}
		public void SetLoggingLevelToAll()
		{
			Monitor.Enter(MonitorObject);
			m_enLoggingLevel = Enumerations.LoggingLevelEnum.logAll;			
			Monitor.Exit(MonitorObject);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public bool IsLTMIMSpecOn()
		{
			// True when either flag is set, false only when both are off.
			return(m_blnLTIM || m_blnTMIM);
		}

		//*************************************************
		// Category - Error check
		// 		Check error code after super libary methods invoked
		//***************************************************
		protected void CheckErrorCodeP300S(int intReturnErrorCode, int intFunctionErrorCode,string strSource)
		{	
			// Turns a return code into an exception. Zero returns at once, and a positive code
			// picks a message by value: codes 1003–1012, 1014, 1017, 1020 and 1023 throw
			// NotSupportedException inside the switch, while every other positive code, including
			// unknown ones, ends in ApplicationException. Any negative code throws
			// NotSupportedException with "Unknown Error". For example, return 1003 with function
			// code 12 and class id "07" from "GetTool" throws "E0100070012 Failed in GetTool -
			// Invalid Tool number.".
			Monitor.Enter(MonitorObject);
			string strErrorMessage;
			string strErrorCode;
			string strLastError = "";
			string strFunctionParameters = "";
			// MethodBase.GetCurrentMethod().ToString() gives the signature text, e.g. "Void
			// CheckErrorCodeP300S(Int32, Int32, System.String)", which is used as the function
			// name in the error log.
			string strFunctionName = MethodBase.GetCurrentMethod().ToString();
			strErrorMessage = "";
			try
			{
				// The parameter text is built before the zero check because the general catch
				// below logs it if anything unexpected throws.
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intFunctionErrorCode {0}", intFunctionErrorCode.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("strSource {0}", strSource);
				strFunctionParameters = strFunctionParameters + ") - ";

				// Success path. The finally block still runs and releases the lock.
				if (intReturnErrorCode == 0)
				{
					return;
				}
				else if (intReturnErrorCode>0)
				{
					// The code string comes from the function's own error code, not from the
					// returned value, so every message names the calling function.
					strErrorCode = GetErrorCode(intFunctionErrorCode);
					switch (intReturnErrorCode)
					{
						// Cases that end in break only set the message; the ApplicationException
						// after the switch is thrown for them.
						case 1001:
							//----------------
							//Parameter error
							//----------------
							strErrorMessage = "Tool setting API ATC tool operation parameter information initialization error.";
							strErrorMessage = strErrorMessage + "When tool setting API ATC tool operation parameter information initialization goes wrong ";
							break;
						case 11:
							//---------------------
							// easy modeling API call error.
							//---------------------
							strErrorMessage = "Easy modeling API call error.  When an error returns by easy modeling API call";
							strErrorMessage = strErrorMessage + "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
						    break;
						case 21:
							//---------------------
							// Command API call error.
							//---------------------
							strErrorMessage = "Command API call error.  (COM error) When an error returns to a return value by command API call";
							strErrorMessage = strErrorMessage + "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 31:
							//---------------------
							// data API call error.
							//---------------------
							strErrorMessage = "Data API error.  When an error returns by data API call";
							strErrorMessage = strErrorMessage + "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 41:
							// ---------------------
							// LMFC call error
							// ---------------------
							strErrorMessage = "LMFC API call error.  When an error returns to a return value by LMFC API call";
							break;						
						// 1002 appends to the empty message, so the text begins with "Tool
						// operation cannot…".
						case 1002:
							//--------------------------------------------
							// Tool operating state error Edit Tool Data
							//--------------------------------------------
							strErrorMessage = strErrorMessage + "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 1003:
							//-------------------------------
							// Invalid tool number
							//-------------------------------
							strErrorMessage = "Invalid Tool number.";
							// Throwing here skips the ApplicationException after the switch. The
							// NotSupportedException catch below lets this type through unchanged,
							// so callers can tell an invalid-argument failure from a general one.
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1004:
							//-------------------------------
							// Invalid Tool/Edge number
							//-------------------------------
							strErrorMessage = "Invalid Tool/Edge number.";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1005:
							//------------------------------------------
							// Principal axis specification error
							//------------------------------------------
							strErrorMessage = "Invalid principal axis specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1006:
							//---------------------------------
							// Invalid Tool Cutting Position
							//---------------------------------
							strErrorMessage = "Invalid Tool Cutting Position";	
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1007:
							//---------------------------------
							//Invalid Tool Kind
							//---------------------------------
							strErrorMessage = "Invalid Tool Kind for current NC specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1008:
							//----------------------------------
							// InvalidTool Size
							//----------------------------------
							strErrorMessage = "Invalid Tool size for current NC specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1009:
							//----------------------------------
							// Posture Error
							//----------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a posture number When the value of a posture number is not right";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1010:
							//----------------------------------
							// Invalid spindle axis error
							//----------------------------------
							strErrorMessage = "Invalid spindle axis for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1011:
							//----------------------------------
							// Invalid Tool Cutting Position error
							//----------------------------------
							strErrorMessage = "Invalid Cutting position for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1012:
							//------------------------------
							// Invalid Turret Kind
							//------------------------------
							strErrorMessage = "Invalid Turret Kind for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						// 1013 breaks instead of throwing, so it ends as ApplicationException even
						// though its neighbours throw NotSupportedException.
						case 1013:
							//-------------------------
							// Invalid tool operation
							//-------------------------
							strErrorMessage = "Invalid Tool operation type";
							break;
						case 1014:
							//-------------------------
							// Invalid target number
							//-------------------------
							strErrorMessage = "Invalid target number";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1015:
							//-------------------------
							// System specification error
							//-------------------------
							strErrorMessage = "The abnormalities in a system when the value of a system is not right";
							break;
						case 1016:
							//-------------------------
							// Removing agency number specification error
							//-------------------------
							strErrorMessage = "The abnormalities in a removing agency number when the abnormalities in a removing agency number are not right ";
							break;
						case 1017:
							//-------------------------
							// Axial index specification error
							//-------------------------
							strErrorMessage = "The abnormalities in an axial index when the value of an axial index is not right ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1018:
							//-----------------------------
							// Easy modeling data existence error
							//-----------------------------
							strErrorMessage = "Tool setting API Easy modeling data existence error when the registration information for easy modeling (Jorda ID, tool ID) is set up ";
							break;
						case 1019:
							//-----------------------------
							// Tool registration no opening
							//-----------------------------
							strErrorMessage = "Tool setting API With no tool registration opening when there is no opening at the time of tool registration ";
							break;
						case 1020:
							//------------------------------
							// TD and TL instruction mode error
							//------------------------------
							strErrorMessage = "Tool setting API TD/TL instruction mode check error when API of TD instruction mode limitation is called into TL instruction mode ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1021:
							//------------------------------
							// Preset value unit system error
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a style 'unit system' of a preset value when style specification of a preset value is not right";
							break;
						case 1022:
							//------------------------------
							// Tool information control specification off-error
							//------------------------------
							strErrorMessage = "Tool information control specification off-error when tool setting API is called in the state of tool information control specification OFF";
							break;
						case 1023:
							//------------------------------
							// Basic position specification error
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a basic position (BA) when a basic position (BA) is not right ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1024:
							//------------------------------
							// BA specification error			
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in BA when BA is not right";
							break;
						case 9999:
							//------------------------------
							// Unknown error
							//------------------------------
							strErrorMessage = "Unknown - When tool setting API is not able to be normally performed by other factors";
							break;
						// An unlisted positive code keeps its number in the text, e.g. 77 gives
						// "Unknown Error code 77 returned from Command API".
						default:
						    //---------------
							//others
							//---------------
							string strErrorId;
							strErrorId = intReturnErrorCode.ToString();
							strErrorMessage = string.Format ("Unknown Error code {0} returned from Command API",strErrorId);
							break;
					}
					// Reached only by cases that break, with the wording "Failed in".
					strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
					throw new ApplicationException(strLastError.ToString());
				}
				else if(intReturnErrorCode<0)
				{
					strErrorCode = GetErrorCode(intFunctionErrorCode);
					strLastError = string.Format ("{0} Failed to {1} - {2}",strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Unknown Error"));
					throw new NotSupportedException(strLastError.ToString());
				}
			}
			catch(ArgumentOutOfRangeException ex)
			{
				throw (ex);
			}
			catch(NotSupportedException ex)
			{
				throw (ex);
			}
			catch (ApplicationException ex)
			{
				throw(ex);
			}
			catch (Exception ex)
			{
				LogExceptionMessage(strFunctionName,strFunctionParameters,ex.ToString());
				strErrorCode = GetExceptionErrorCode(intFunctionErrorCode);
				strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode, strSource, string.Format("{0}",ex.Message));
				throw(new Exception(strLastError.ToString()));			
			}
			finally
			{
				// Releases the lock on every path: the early return, every throw and the rewrap.
				Monitor.Exit(MonitorObject);
			}
		}

		//*************************************************
		// Category - Error check
		// 		Check error code after super libary methods invoked
		//***************************************************
		protected void CheckErrorCodeP300L(int intReturnErrorCode, int intFunctionErrorCode,string strSource)
		{	
			// Same flow and exception split as CheckErrorCodeP300S, with a longer code table. It
			// adds 51 and 1025–1054, and of the added codes only 1025 throws
			// NotSupportedException; the others end as ApplicationException.
			Monitor.Enter(MonitorObject);
			string strErrorMessage;
			string strErrorCode;
			string strLastError = "";
			string strFunctionParameters = "";
			// Signature text of this method, used as the function name in the error log.
			string strFunctionName = MethodBase.GetCurrentMethod().ToString();
			strErrorMessage = "";
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intFunctionErrorCode {0}", intFunctionErrorCode.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("strSource {0}", strSource);
				strFunctionParameters = strFunctionParameters + ") - ";


				// Zero means success and returns at once; the finally block still releases the
				// lock.
				if (intReturnErrorCode == 0)
				{
					return;
				}
				else if (intReturnErrorCode>0)
				{
					// The code string again comes from the function error code, not the return
					// value.
					strErrorCode = GetErrorCode(intFunctionErrorCode);
					switch (intReturnErrorCode)
					{
						case 1001:
							//----------------
							//Parameter error
							//----------------
							strErrorMessage = "Tool setting API ATC tool operation parameter information initialization error.  ";
							strErrorMessage = strErrorMessage + "When tool setting API ATC tool operation parameter information initialization goes wrong ";
							break;
						case 11:
							//---------------------
							// easy modeling API call error.
							//---------------------
							strErrorMessage = "Easy modeling API call error when an error returns by easy modeling API call, ";
							strErrorMessage = strErrorMessage + "tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
						    break;
						case 21:
							//---------------------
							// Command API call error.
							//---------------------
							strErrorMessage = "Command API call error.  (COM error) When an error returns to a return value by command API call, ";
							strErrorMessage = strErrorMessage + "tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 31:
							//---------------------
							// data API call error.
							//---------------------
							strErrorMessage = "Data API error.  When an error returns by data API call, ";
							strErrorMessage = strErrorMessage + "tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 41:
							// ---------------------
							// LMFC call error
							// ---------------------
							strErrorMessage = "LMFC API call error.  When an error returns to a return value by LMFC API call";
							break;
						// Code 51 is recognised only by this variant; CheckErrorCodeP300S sends it
						// to its default branch.
						case 51:
							//---------------------
							// API execution error
							//---------------------
							strErrorMessage = "Tool setting API API execution error.  It was going to perform API which is not mounted";
							break;
						// Appends to the empty message, as in the P300S variant.
						case 1002:
							//--------------------------------------------
							// Tool operating state error Edit Tool Data
							//--------------------------------------------
							strErrorMessage = strErrorMessage + "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition.";
							break;
						case 1003:
							//-------------------------------
							// Invalid tool number
							//-------------------------------
							strErrorMessage = "Invalid Tool number.";
							// The NotSupportedException group matches the P300S list: 1003–1012,
							// 1014, 1017, 1020 and 1023.
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1004:
							//-------------------------------
							// Invalid Tool/Edge number
							//-------------------------------
							strErrorMessage = "Invalid Tool/Edge number.";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1005:
							//------------------------------------------
							// Principal axis specification error
							//------------------------------------------
							strErrorMessage = "Invalid principal axis specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1006:
							//------------------------------------------
							// Invalid Cutting position
							//------------------------------------------
							strErrorMessage = "Invalid Tool Cutting Position";	
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1007:
							//---------------------------------
							//Invalid Tool Kind
							//---------------------------------
							strErrorMessage = "Invalid Tool Kind for current NC specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1008:
							//----------------------------------
							// InvalidTool Size
							//----------------------------------
							strErrorMessage = "Invalid Tool size for current NC specification";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1009:
							//----------------------------------
							// Posture Error
							//----------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a posture number When the value of a posture number is not right";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1010:
							//----------------------------------
							// Invalid spindle axis error
							//----------------------------------
							strErrorMessage = "Invalid spindle axis for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1011:
							//----------------------------------
							// Invalid Cutting position
							//----------------------------------
							strErrorMessage = "Invalid Base Cutting position for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1012:
							//------------------------------
							// Invalid Turret Kind 
							//------------------------------
							strErrorMessage = "Invalid Turret Kind for current setting";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1013:
							//--------------------------
							// Invalid tool operation
							//--------------------------
							strErrorMessage = "Invalid Tool operation type";
							break;
						case 1014:
							//--------------------------
							// Invalid target number
							//--------------------------
							strErrorMessage = "Invalid target number";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1015:
							//--------------------------
							// System specification error
							//--------------------------
							strErrorMessage = "The abnormalities in a system when the value of a system is not right";
							break;
						case 1016:
							//--------------------------
							// Removing agency number specification error
							//--------------------------
							strErrorMessage = "The abnormalities in a removing agency number when the abnormalities in a removing agency number are not right ";
							break;
						case 1017:
							//--------------------------
							// Axial index specification error
							//--------------------------
							strErrorMessage = "The abnormalities in an axial index when the value of an axial index is not right ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1018:
							//------------------------------
							// Easy modeling data existence error
							//------------------------------
							strErrorMessage = "Tool setting API Easy modeling data existence error when the registration information for easy modeling 'Jorda ID, tool ID' is set up ";
							break;
						case 1019:
							//------------------------------
							// Tool registration no opening
							//------------------------------
							strErrorMessage = "Tool setting API With no tool registration opening when there is no opening at the time of tool registration ";
							break;
						case 1020:
							//------------------------------
							// TD and TL instruction mode error
							//-------------------------------
							strErrorMessage = "Tool setting API TD and TL instruction mode check error when API of TD instruction mode limitation is called into TL instruction mode ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1021:
							//------------------------------
							// Preset value unit system error
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a style 'unit system' of a preset value when style specification of a preset value is not right";
							break;
						case 1022:
							//------------------------------
							// Tool information control specification off-error
							//------------------------------
							strErrorMessage = "Tool information control specification off-error when tool setting API is called in the state of tool information control specification OFF";
							break;
						case 1023:
							//------------------------------
							// Basic position specification error
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a basic position 'BA' when a basic position 'BA' is not right ";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1024:
							//------------------------------
							// BA specification error			
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in BA when BA is not right";
							break;
						// The only added code in the 1025–1054 range that is raised as
						// NotSupportedException rather than ApplicationException.
						case 1025:
							//------------------------------
							// Lathe worker implement information control specification off-error
							//------------------------------
							strErrorMessage = "Lathe worker implement information control specification off-error: ";
							strErrorMessage = strErrorMessage + "When tool setting API is called in the state of lathe worker implement information control specification OFF";
							strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
							throw new NotSupportedException(strLastError);
						case 1026:
							//------------------------------
							// Wearing turret classification consistency check error	
							//------------------------------
							strErrorMessage = "Tool setting API Wearing turret classification consistency check error when the wearing turret classification by which string attachment was carried out at the system system and the tool keeper number is not right";
							break;
						case 1027:
							//------------------------------
							// Finishing 'tool wearing' is already equipped with the tool
							//------------------------------
							strErrorMessage = "Tool setting API Finishing 'tool wearing' it is already equipped with the tool.";
							break;
						case 1028:
							//------------------------------
							// Regular tool keeper number acquisition
							//------------------------------
							strErrorMessage = "Tool setting API Regular tool keeper number acquisition error ";
							strErrorMessage = strErrorMessage + "when a regular tool keeper number is not able to be acquired from a removing agency number";
							break;
						case 1029:
							//------------------------------
							// Tool compensation number
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "The abnormalities in a tool compensation number when a tool compensation number is not right";
							break;
						case 1030:
							//------------------------------
							// Tool un-registration	
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error when a tool is unregistered.";
							break;
						case 1031:
							//------------------------------
							// Null specification
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "NULL is specified to a reference parameter";
							break;
						case 1032:
							//------------------------------
							// Touch setter advance end	
							//------------------------------
							strErrorMessage = "Tool setting API Touch setter advance end error when a sensor arm state is an advance end";
							break;
						case 1033:
							//------------------------------
							// Anti crash specification OFF
							//------------------------------
							strErrorMessage = "Anti crash specification off-error when anti crash specification is OFF";
							break;
						case 1034:
							//------------------------------
							// Tool un-equipping
							//------------------------------
							strErrorMessage = "Tool setting API Tool un-equipping.  It is not equipped with the tool.";
							break;
						case 1035:
							//------------------------------
							// Tool registration
							//------------------------------
							strErrorMessage = "Tool setting API Tool error: A tool is registered.";
							break;
						case 1036:
							//------------------------------
							// Attachment number
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "The abnormalities in an attachment number when an attachment number is not right";
							break;
						case 1037:
							//------------------------------
							// Attachment kind
							//------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "The abnormalities in an attachment kind when an attachment kind is not right ";
							break;
						case 1038:
							//--------------------------------
							// Return magazine
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							// The text lists the accepted return-magazine values as 0, 1 and 2.
							strErrorMessage = strErrorMessage + "The abnormalities in a return magazine when specified except the following as a return magazine ";
							strErrorMessage = strErrorMessage + "0 'with no specification', 1 'the 1st magazine', 2 'the 2nd magazine'";
							break;
						case 1039:
							//--------------------------------
							// Stocker
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "The abnormalities in a stocker number when a stocker number is not right";
							break;
						case 1040:
							//--------------------------------
							// Attachment place classification usual state
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "Injection place classification usual state when specified except the following as injection place classification: Turret = 0, Stocker = 1";
							break;
						case 1041:
							//--------------------------------
							// Removal place classification usual state
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "The abnormalities in removal classification when specified except the following as removal classification: Turret = 0, Stocker = 1";
							break;
						case 1042:
							//--------------------------------
							// Attachment tool error
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "Attachment tool error when the condition are not met:";
							strErrorMessage = strErrorMessage + "The tool is for H1 Turret, normal tool, and having L or DT tool kind";
							break;
						case 1043:
							//--------------------------------
							// Attachment tool error
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error:  ";
							strErrorMessage = strErrorMessage + "Attachment tool error when the one of the following conditions is not met:";
							strErrorMessage = strErrorMessage + "- When turret is not equipped with the LBBA attachment, or when the LBBM attachment is stored in the stocker, or COV attachment";
							break;
						case 1044:
							//--------------------------------
							// Next tool error
							//--------------------------------
							strErrorMessage = "Tool setting API Parameter error for Next Tool:  ";
							strErrorMessage = strErrorMessage + "When the specified tool number is the same as Next tool number at the time of tool registration ";
							strErrorMessage = strErrorMessage + "and the following conditions are checked and it does not correspond to conditions: ";
							strErrorMessage = strErrorMessage + "1- A tool kind is DT 'dummy tool'. ";
							strErrorMessage = strErrorMessage + "2- It is a standard tool (a multipoint tool is forbidden).  ";
							strErrorMessage = strErrorMessage + "3- It is not a tool for B tool posts 'tool for V Turret'.";
							break;
						case 1045:
							//------------------------------
							// Attachment 'with wearing' processing is already equipped with the attachment
							//------------------------------
							strErrorMessage = "Tool setting API Finishing when an attachment is ending with wearing";
							break;
						case 1046:
							//------------------------------
							// There is no attachment
							//------------------------------
							strErrorMessage = "Tool setting API Attachment un-equipping when not having equipped with an attachment ";
							break;
						case 1047:
							//------------------------------
							// Attachment registration
							//------------------------------
							strErrorMessage = "Tool setting API error when an attachment is registered";
							break;
						case 1048:
							//------------------------------
							// Attachment un-registration
							//------------------------------
							strErrorMessage = "Tool setting API error when an attachment is unregistered";
							break;
						case 1049:
							//-------------------------------------
							// Condition check for the support of Long Drilling bar
							//-------------------------------------
							strErrorMessage = "Tool setting API Parameter error for Long Drilling bar:  ";
							strErrorMessage = strErrorMessage + "The following conditions must be met to support: ";
							strErrorMessage = strErrorMessage + "1- Tool processing information control (extended  No.03 bit 6) : ON ";
							strErrorMessage = strErrorMessage + "2- Long drilling bar (extended  No.10 bit 6) : ON ";
							strErrorMessage = strErrorMessage + "3- Slant Y(standard  No.08 bit 0):ON ";
							break;
						case 1050:
							//-------------------------------------
							// Processing program execution because the attachment wears and is removed.
							//-------------------------------------
							strErrorMessage = "An error during processing program execution ";
							strErrorMessage = strErrorMessage + "when removing an attachment and a processing program is performing";
							break;
						case 1051:
							//-------------------------------------
							// Material Internal Diameter kind error
							//-------------------------------------
							strErrorMessage = "Tool setting API Parameter error : ";
							strErrorMessage = strErrorMessage + "The abnormalities in a material inside diameter kind when a material inside diameter kind is not right.";
							break;
						case 1052:
							//-------------------------------------
							// Subspindle specification error
							//-------------------------------------
							strErrorMessage = "Subspindle specification error: ";
							strErrorMessage = strErrorMessage + "When tool setting API is called to the 2nd principal-axis plan but machine cannot support subspindle specification";
							break;
						case 1053:
							//-------------------------------------
							// Tailstock specification error
							//-------------------------------------
							strErrorMessage = "Tool setting API error : ";
							strErrorMessage = strErrorMessage + "One of the following conditions must be met to support: ";
							strErrorMessage = strErrorMessage + "1/ NC tail stock (standard  No.27 bit 5) : ON ";
							strErrorMessage = strErrorMessage + "2/ Auto Tow-Along Tailstock specification (standard  No.27 bit 3) : ON  ";
							strErrorMessage = strErrorMessage + "3/ Programable tailstock";
							break;
						case 1054:
							//-------------------------------------
							// Basic operation screen specification error
							//-------------------------------------
							strErrorMessage = "Basic operation screen specification error : ";
							strErrorMessage = strErrorMessage + "The specification code of the basic operation screen is off.";
							break;
						case 9999:
							//-------------------------------------
							// Unknown error
							//-------------------------------------
							strErrorMessage = "Unknown - When tool setting API is not able to be performed normally by other factors";
							break;
						default:
							//---------------
							//others
							//---------------
							string strErrorId;
							strErrorId = intReturnErrorCode.ToString();
							// An unlisted positive code keeps its number in the text.
							strErrorMessage = string.Format("Unknown Error code {0} returned from Command API",strErrorId);
							break;
					}
					strLastError = string.Format ("{0} Failed in {1} - {2}", strErrorCode, strSource, strErrorMessage);
					// Every case that breaks ends here as ApplicationException.
					throw new ApplicationException(strLastError.ToString());
				}
				else if(intReturnErrorCode<0)
				{
					// A negative value never appears in the message.
					strErrorCode = GetErrorCode(intFunctionErrorCode);
					strLastError = string.Format ("{0} Failed to {1} - {2}",strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Unknown Error"));
					throw new NotSupportedException(strLastError.ToString());
				}
			}
			catch(ArgumentOutOfRangeException ex)
			{
				throw (ex);
			}
			catch(NotSupportedException ex)
			{
				throw (ex);
			}
			catch (ApplicationException ex)
			{
				throw(ex);
			}
			catch (Exception ex)
			{
				LogExceptionMessage(strFunctionName,strFunctionParameters,ex.ToString());
				strErrorCode = GetExceptionErrorCode(intFunctionErrorCode);
				strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode, strSource, string.Format("{0}",ex.Message));
				throw(new Exception(strLastError.ToString()));			
			}
			finally
			{
				// Releases the lock on every exit path.
				Monitor.Exit(MonitorObject);
			}
		}

		protected Enumerations.ControlTypeEnum GetControlType()
		{
			// Returns the static type shared by all instances.
			return(m_enControlType);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsNewerControls()
		{
			// Plain read of the static flag.
			return(m_blnNewerControls);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsValidSubSystem(Enumerations.SubSystemEnum enSubSystem)
		{
			// Range-checks the subsystem by its numeric enum value between NC_RUN and NC_CR.
			// Inside the range it returns true only when the table entry is 0, and outside the
			// range it throws NotSupportedException. The finally block logs the result at logGet
			// and releases the lock.
			string strErrorMessage = null;
			string strLogMessage = null;
			string strFunctionParameters = null;
			string strFunctionName = "IsValidSubSystem";
			bool   blnRet = false;
			bool   blnError = false;
			Exception ex = null;
			Monitor.Enter(MonitorObject);			
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				// Enum.GetName returns null for a value with no named member, which string.Format
				// prints as empty.
				strFunctionParameters = strFunctionParameters + string.Format("enSubSystem {0}",Enum.GetName(typeof(Enumerations.SubSystemEnum), (int)enSubSystem));
				strFunctionParameters = strFunctionParameters + ") - ";

				strFunctionParameters = strFunctionParameters + string.Format("Subsystem {0} - ",Enum.GetName(typeof(Enumerations.SubSystemEnum), m_intCurrentSubSystem));
				strLogMessage = strLogMessage + string.Format("Is valid subsystem {0}",Enum.GetName(typeof(Enumerations.SubSystemEnum), (int)enSubSystem));

				if ((int)enSubSystem>=(int)Enumerations.SubSystemEnum.NC_RUN && (int)enSubSystem<=(int)Enumerations.SubSystemEnum.NC_CR)
				{
					// Any nonzero entry, positive or negative, means the subsystem is not valid,
					// so the method returns false without throwing.
					if (m_intValidatedSubSystem[(int)enSubSystem]==0)
					{
						blnRet = true;
					}
					// The return value is taken before finally runs, and finally appends the same
					// blnRet to the log text, e.g. " Return False,".
					return (blnRet);
				}
				else
				{
					strErrorMessage = string.Format("Invalid subsystem {0}",((int)enSubSystem).ToString());
					// ThrowNE always throws. The catch below passes the exception to
					// AllExceptionHandler, which logs it and rethrows a new NotSupportedException
					// that wraps it.
					ThrowNE(strLogMessage, strErrorMessage);
				}
				// ThrowNE never returns, so this line only satisfies the compiler.
				return false;
			}
			catch(Exception e)
			{
				ex = e;
				// Marks the failure so the finally block's LogMessage skips normal logging,
				// because AllExceptionHandler has already logged at error level.
				blnError = true;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
				finally
			{
				strLogMessage = strLogMessage + string.Format(" Return {0},",blnRet.ToString());
				LogMessage(strFunctionName,strFunctionParameters,strLogMessage,Enumerations.LoggingLevelEnum.logGet,blnError);
				Monitor.Exit(MonitorObject);
			}			
			// Reached only by the compiler's view: every catch path throws through
			// AllExceptionHandler.
			return false;
		}

		protected int GetMachineSerial()
		{
			// Plain read of the static serial number.
			return(m_intMachineSerial);
		}

		protected void ValidateControlType(int intControlType, int intFunctionErrorCode, string strSource,Enumerations.ValidateLevelEnum enValidateLevel)
		{
			
			// Checks the current control type against intControlType, read as a ControlTypeEnum,
			// using the chosen rule. Exact needs equality, SameOrHigher needs current ≥ given,
			// SameOrLower needs ≤, Higher needs >, Lower needs <, and All needs any shared bit.
			// Any other level throws.
			Monitor.Enter(MonitorObject);
			bool blnFailed = false;
			string strLastError = "";
			string strError = "";
			string strErrorCode = "";
			try
			{
				switch (enValidateLevel)
					{
					case Enumerations.ValidateLevelEnum.Exact:
						if (m_enControlType != (Enumerations.ControlTypeEnum)intControlType)
						{
							blnFailed = true;
						}
						break;
					case Enumerations.ValidateLevelEnum.SameOrHigher:
						if (m_enControlType < (Enumerations.ControlTypeEnum)intControlType)
						{
							blnFailed = true;
						}
						break;
					case Enumerations.ValidateLevelEnum.SameOrLower:
						if (m_enControlType > (Enumerations.ControlTypeEnum)intControlType)
						{
							blnFailed = true;
						}
						break;
					case Enumerations.ValidateLevelEnum.All:
						// Here intControlType acts as a mask of several types. For example, a mask
						// of 6 with a current value of 4 passes, because 4 & 6 = 4, while a
						// current value of 1 fails, because 1 & 6 = 0.
						if ((m_enControlType & (Enumerations.ControlTypeEnum)intControlType) == 0)
						{
							blnFailed = true;
						}
						break;
					case Enumerations.ValidateLevelEnum.Higher:
						if (m_enControlType <= (Enumerations.ControlTypeEnum)intControlType)
						{
							blnFailed = true;
						}
						break;
					case Enumerations.ValidateLevelEnum.Lower:
						if (m_enControlType >= (Enumerations.ControlTypeEnum)intControlType)
						{
							blnFailed = true;
						}
						break;
					// An undefined ValidateLevelEnum value throws with its number in the text,
					// before any control-type comparison is made.
					default:
						strErrorCode = GetErrorCode(intFunctionErrorCode);
						strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid validate level = {0}",((int)enValidateLevel).ToString()));
						throw new NotSupportedException(strLastError.ToString());
					}
					// A passing check returns here. The finally block still releases the lock.
					if (blnFailed == false)
					{
						return;
					}

				strErrorCode = GetErrorCode(intFunctionErrorCode);
				// The message names the current control type, not the one that was required.
				strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid operation - Function cannot be supported by current control type {0}",Enum.GetName(typeof(Enumerations.ControlTypeEnum), m_enControlType)));
				throw new NotSupportedException(strLastError.ToString());
			}
			catch (Exception)
			{
				// A bare throw keeps the original stack trace, and the finally block unlocks on
				// the way out.
				throw;
			}
			finally
			{
				Monitor.Exit(MonitorObject);
			};
		}

		protected void ValidateControlType(Enumerations.ControlTypeEnum enControlType, int intFunctionErrorCode, string strSource)
		{
				// Exact-match overload that runs without the instance lock. It builds the same
				// "E0100" + class id + 4-digit code text as GetErrorCode, but inline.
				if (m_enControlType != enControlType)
				{
					string strLastError = "";
					string strErrorCode = "";
					int intControlType = (int)m_enControlType;
				    strErrorCode = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intFunctionErrorCode);
					strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid operation - Function cannot be supported by current control type {0}",Enum.GetName(typeof(Enumerations.ControlTypeEnum), intControlType)));
					throw new NotSupportedException(strLastError.ToString());
				}
	
		}

		protected void ValidateControlType(int intFunctionErrorCode, string strSource)
		{
			// Rejects only the P100 control type. Every other type passes without a message.
			if (m_enControlType == Enumerations.ControlTypeEnum.P100)
			{
				string strLastError = "";
				string strErrorCode = "";
				int intControlType = (int)m_enControlType;
				int intErrorCode = intFunctionErrorCode;
				// With class id "07" and function code 3, the code text is "E0100070003".
				strErrorCode = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intErrorCode);
				strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid operation - Function cannot be supported by current control type {0}",Enum.GetName(typeof(Enumerations.ControlTypeEnum), intControlType)));
				throw new NotSupportedException(strLastError.ToString());
			}
		}
		protected void ValidateFunction(int intFunctionVersionIndex, int intFunctionErrorCode, string strSource)
		{
			// Feature gate by index into m_arFunctionList. A false or null entry throws
			// NotSupportedException with the function's error code, and a true entry returns
			// silently.
			bool blnAllowFunction = Convert.ToBoolean(m_arFunctionList.GetValue(intFunctionVersionIndex));
			if (blnAllowFunction == false)
			{
				string strLastError = "";
				string strErrorCode = "";
				int intErrorCode = intFunctionErrorCode;
				strErrorCode = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intErrorCode);
				strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid operation - Function cannot be supported by current NC version"));
				throw new NotSupportedException(strLastError.ToString());
			}

		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool CheckFileVersion(string strFilePath, int intMajor, int intMinor, int intBuild, int intRevision, [MarshalAs(UnmanagedType.U1)]bool blnLessThan)
		{
			// Compares a file's four version parts, with FilePrivatePart used as the revision,
			// from major down to revision. With blnLessThan false it returns true when the file
			// version is ≥ the given one; with blnLessThan true it returns true when the file
			// version is ≤ the given one. Equal versions pass both ways.
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = "";
			bool blnRet = false;			
			try
			{
				// A null path raises ApplicationException through ThrowAE, but the catch below
				// rewraps it, so callers see a plain Exception.
				if (strFilePath == null)
				{
					ThrowAE(string.Format("{0}",	"Check file version - "), string.Format("{0}","Invalid file name"));
				}

				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("strFilePath {0}",strFilePath.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intMajor {0}",intMajor.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intMinor {0}",intMinor.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intBuild {0}",intBuild.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("intRevision {0}",intRevision.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";
				string strLogMessage = string.Format("check file verion for {0}, version {1}",strFilePath.ToString(), string.Format("{0},{1},",intMajor.ToString(),intMinor.ToString()) + string.Format("{0},{1}",intBuild.ToString(),intRevision.ToString()));
				// FileVersionInfo.GetVersionInfo throws FileNotFoundException for a missing file,
				// and that too leaves this method as a plain Exception.
				FileVersionInfo objVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath);
				int intFileMajor = 0;
				int intFileMinor = 0;
				int intFileBuild = 0;
				int intFileRevision = 0;
				intFileMajor = objVersionInfo.FileMajorPart;
				intFileMinor = objVersionInfo.FileMinorPart;
				intFileBuild = objVersionInfo.FileBuildPart;
				intFileRevision = objVersionInfo.FilePrivatePart;

				if (blnLessThan == false)
				{
					if (intFileMajor>intMajor)
					{
						blnRet = true;
					}
					else if (intFileMajor<intMajor)
					{
						blnRet = false;
					}
					else
					{
						if (intFileMinor>intMinor)
						{
							blnRet = true;
						}
						else if (intFileMinor<intMinor)
						{
							blnRet = false;
						}
						else
						{
							if (intFileBuild>intBuild)
							{
								blnRet = true;
							}
							else if (intFileBuild<intBuild)
							{
								blnRet = false;
							}
							else
							{
								// Revision is compared only when the first three parts tie, and ≥
								// makes an exact match count as passing.
								if (intFileRevision>=intRevision)
								{
									blnRet = true;
								}
								else
								{
									blnRet = false;
								}
							}
						}
					}
				}
				else
				{
					if (intFileMajor>intMajor)
					{
						blnRet = false;
					}
					else if (intFileMajor<intMajor)
					{
						blnRet = true;
					}
					else
					{
						if (intFileMinor>intMinor)
						{
							blnRet = false;
						}
						else if (intFileMinor<intMinor)
						{
							blnRet = true;
						}
						else
						{
							if (intFileBuild>intBuild)
							{
								blnRet = false;
							}
							else if (intFileBuild<intBuild)
							{
								blnRet = true;
							}
							else
							{
								// An exact match also passes in the less-than direction.
								if (intFileRevision<=intRevision)
								{
									blnRet = true;
								}
								else
								{
									blnRet = false;
								}
							}
						}
					}						
				}
				return blnRet;

			}
			catch(Exception ex)
			{
				// Every failure leaves as System.Exception whose message is prefixed with the
				// method name; the original exception is not attached as an inner exception.
				throw(new Exception(string.Format("Exception occurs in CBase::CheckFileVersion() - {0}",ex.Message)));
			}
			finally
			{
				// Releases the lock after the return value is taken or the exception is built.
				Monitor.Exit(MonitorObject);
			}
		}

		protected void SetMicronOption([MarshalAs(UnmanagedType.U1)]bool blnValue)
		{
	    	// Writes the static fields without taking a lock, and the new precision applies to
	    	// every instance. It must run before conversions if the micron setting differs from
	    	// the zeroed defaults.
	    	m_blnMicronOption = blnValue;
			if(m_blnMicronOption == true )
			{
				// Micron mode adds one decimal to both unit systems, so 1 mm scales to 10000 units
				// instead of 1000.
				m_intMetricDecimals = 4;
				m_intInchDecimals = 5;
				m_intMetricConversionUnit = 10000;
				m_intInchConversionUnit = 100000;
			}
			else
			{
				m_intMetricDecimals = 3;
				m_intInchDecimals = 4;
				m_intMetricConversionUnit = 1000;
				m_intInchConversionUnit = 10000;
			}
		}	

		protected void AllExceptionHandler(string strFunction, string strParameters, Exception ex)
		{
			// Always throws. The branch is picked by the exact runtime type, using ==, so
			// subclasses of the listed types fall to the last branch. ArgumentOutOfRangeException
			// and ApplicationException become ApplicationException, NotSupportedException stays
			// NotSupportedException, ArgumentException becomes NotSupportedException, and anything
			// else becomes Exception, each wrapping the original.
			string strFunctionParameters = "";
			try
			{
				string strMessage;
				string strErrorCode;
				// Function code 0 plus the 5000 offset gives the suffix 5000, e.g. "E0100075000"
				// for class id "07".
				strErrorCode = GetExceptionErrorCode(0);

				Type objExceptionType;
				objExceptionType = ex.GetType();
				if (objExceptionType == typeof(ArgumentOutOfRangeException))
				{
					LogExceptionMessage(strFunction,strParameters,ex.ToString());
					// ArgumentOutOfRangeException is logged and reissued as ApplicationException,
					// so callers catching ArgumentOutOfRangeException from these helpers will not
					// see that type.
					throw(new ApplicationException(ex.Message,ex));
				}
				else if (objExceptionType == typeof(ApplicationException))
				{
					LogExceptionMessage(strFunction,strParameters,ex.ToString());
					throw(new ApplicationException(ex.Message,ex));
				}
				else if (objExceptionType == typeof(NotSupportedException))
				{
					LogExceptionMessage(strFunction,strParameters,ex.ToString());
					throw(new NotSupportedException(ex.Message,ex));
				}
				else
				{
					strMessage = "";
					// Only an exact ArgumentException is turned into NotSupportedException, with a
					// composed text of the form "<code> Exception occurs in
					// <class>:<function><params> - <message>".
					if (objExceptionType == typeof(ArgumentException))
					{
						strMessage = strMessage + string.Format("{0} Exception occurs in {1}:{2}",strErrorCode.ToString(), m_strClassName.ToString(), strFunction.ToString());
						strMessage = strMessage + string.Format("{0} - {1}",strParameters.ToString(), ex.Message);
						LogExceptionMessage(strFunction,strParameters,strMessage);
						throw (new NotSupportedException(strMessage, ex));
					}
					else
					{
						// The log entry keeps the full ex.ToString(), including the stack trace,
						// while the thrown message below carries only ex.Message. ToString() is
						// called on m_strClassName and strParameters, so both must be non-null
						// here.
						strFunctionParameters = strFunctionParameters + string.Format("{0} Exception occurs in {1}:{2}",strErrorCode.ToString(), m_strClassName.ToString(), strFunction.ToString());
						strFunctionParameters = strFunctionParameters + string.Format("{0} - {1}",strParameters.ToString(), ex.ToString());
						LogExceptionMessage(strFunction,strParameters,strFunctionParameters);

						strMessage = "";
						strMessage = strMessage + string.Format("{0} Exception occurs in {1}:{2}",strErrorCode.ToString(), m_strClassName.ToString(), strFunction.ToString());
						strMessage = strMessage + string.Format("{0} - {1}",strParameters.ToString(), ex.Message);
						throw (new Exception(strMessage, ex));
					}
				}
			}
			catch (ApplicationException ex2)
			{
				throw (ex2);
			}
			catch(NotSupportedException ex2)
			{
				throw (ex2);
			}
			catch(Exception ex2)
			{
				throw (ex2);
			}
		}

		protected void LogExceptionMessage(string strFunction, string strParameters, string strError)
		{
			Exception exOldLogging = null;
			
			try
			{
					// Error entries bypass the m_enLoggingLevel threshold and are always written
					// at ApiLog2 logError.
					m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, strError, ApiLog2.LoggingLevelEnum.logError);
			}
			catch (Exception ex)
			{
				exOldLogging = ex;
				// A failure of the logging service itself becomes a plain Exception that keeps the
				// logging error as its inner exception.
				throw(new Exception(string.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})",strFunction,strParameters,Enumerations.LoggingLevelEnum.logException.ToString(), exOldLogging.Message),exOldLogging));
			}			
		}

		protected void LogMessage(string strFunction, string strParameters,string strLogMessage, Enumerations.LoggingLevelEnum enLoggingLevel, [MarshalAs(UnmanagedType.U1)]bool blnError)
		{
			Exception exOldLogging = null;
			
			try
			{
				// On an error path nothing is written, because the error has already gone through
				// LogExceptionMessage.
				if (blnError == false)
				{
					// Each message is prefixed with the entry assembly text, e.g. "<assembly> - Is
					// valid subsystem NC_RUN Return True,".
					strLogMessage = string.Format("{0} - {1}",m_strEntryAssembly, strLogMessage);
					// The filter compares enum numeric values, so the instance level must be at or
					// above the requested level for the entry to be written.
					if (m_enLoggingLevel >= enLoggingLevel)
					{
						m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, strLogMessage, enLoggingLevel);
					}
				}
			}
			catch (Exception ex)
			{
				exOldLogging = ex;
				throw(new Exception(string.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})",strFunction,strParameters,enLoggingLevel.ToString(), exOldLogging.Message),exOldLogging));
			}
		}

		protected void LogMessage(string strFunction, string strParameters, Enumerations.LoggingLevelEnum enLoggingLevel)
		{
			Exception exOldLogging = null;
			
			try
			{
					// This overload has no error flag and logs on success and failure alike, using
					// the entry assembly text as the message.
					if (m_enLoggingLevel >= enLoggingLevel)
					{
						m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, m_strEntryAssembly, enLoggingLevel);
					}
			}
			catch (Exception ex)
			{
				exOldLogging = ex;
				throw(new Exception(string.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})",strFunction,strParameters,enLoggingLevel.ToString(), exOldLogging.Message),exOldLogging));
			}		
		}

		protected void SetLoggingLevel(Enumerations.LoggingLevelEnum enLoggingLevel)
		{
			// Same locked assignment as the public SetLoggingLevelTo* methods, with any level
			// allowed.
			Monitor.Enter(MonitorObject);
			m_enLoggingLevel= enLoggingLevel;
			Monitor.Exit(MonitorObject);			
		}

		protected void CheckErrorCode(short nErrorCode, string strSource)
		{	
			// Maps a short return code to an exception. Zero returns, 5256 throws
			// NotSupportedException, other positive codes throw ApplicationException with
			// GetAPIErrorMessage text, and negative codes throw NotSupportedException with a fixed
			// text. The error code always uses function code 0, so the suffix is 0000. The finally
			// block logs at logAll even on success, then unlocks.
			Monitor.Enter(MonitorObject);
			string strLastError;
			string strErrorCode;
			string strFunctionParameters = "";
			string strFunctionName = "CheckErrorCode";
			strLastError = "";
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				// The value is copied to a local only to format it into the parameter text.
				short temp = nErrorCode;
				strFunctionParameters = strFunctionParameters + string.Format("nErrorCode {0}",temp.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("strSource {0}",strSource.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";

				if (nErrorCode == 0) 
				{
					return;
				}
				else if (nErrorCode > 0)
				{
					// 5256 is the one positive code raised as NotSupportedException instead of
					// ApplicationException.
					if (nErrorCode == 5256)
					{
						strErrorCode = GetErrorCode(0);
						strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), GetAPIErrorMessage(5256));
						throw new NotSupportedException(strLastError.ToString());
					}

					strErrorCode = GetErrorCode(0);
					strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), GetAPIErrorMessage(nErrorCode));					
					throw new ApplicationException(strLastError.ToString());
				}
				else if (nErrorCode < 0)
				{
					// Negative codes are matched by value, and the order of the cases does not
					// matter because each one throws.
					switch (nErrorCode)
					{
						case -50:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","NC starting error"));
							throw new NotSupportedException(strLastError.ToString());
						case -999:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Un-initialized sub system"));
							throw new NotSupportedException(strLastError.ToString());
						case -9:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Invalid parameter index range"));
							throw new NotSupportedException(strLastError.ToString());
						case -8:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Invalid sub system for this operation"));
							throw new NotSupportedException(strLastError.ToString());
						case -3:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Invalid Axis/Index/Tool range"));
							throw new NotSupportedException(strLastError.ToString());
						case -5:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","No specification"));
							throw new NotSupportedException(strLastError.ToString());
						case -2:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Invalid index range"));
							throw new NotSupportedException(strLastError.ToString());
						case -1:
							strErrorCode = GetErrorCode(0);
							// Only -1 adds the library's own message text after "Invalid
							// operation".
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0} - {1}","Invalid operation",GetAPIErrorMessage(nErrorCode)));							
							throw new NotSupportedException(strLastError.ToString());
						case -4:
							strErrorCode = GetErrorCode(0);
							strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Invalid style assignment"));
							throw new NotSupportedException(strLastError.ToString());

					}
					// An unlisted negative code, e.g. -7, falls out of the switch and gets
					// "Unknown Error".
					strErrorCode = GetErrorCode(0);
					strLastError = string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}","Unknown Error"));
					throw new NotSupportedException(strLastError.ToString());
				}						
			}
			catch(NotSupportedException ex)
			{
				throw (ex);
			}
			catch (ApplicationException ex)
			{
				throw(ex);
			}
			catch (Exception ex)
			{
				// Other failures, such as one from GetAPIErrorMessage, are logged and rewrapped,
				// here with suffix 0000 and not the +5000 form.
				LogExceptionMessage(strFunctionName,strFunctionParameters,ex.ToString());
				strErrorCode = GetErrorCode(0);
				strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("{0}",ex.Message));
				throw(new Exception(strLastError.ToString()));
			}
			finally
			{
				// Runs on every path, so a call whose level allows logAll writes one entry per
				// check, including successful ones.
				LogMessage(strFunctionName,strFunctionParameters, Enumerations.LoggingLevelEnum.logAll);
				Monitor.Exit(MonitorObject);
			}
		}

		protected double ConvertUnitToInch(double dblValue)
		{
			// In inch mode the value is divided by 25.4 and rounded to m_intInchDecimals, so 25.4
			// becomes 1. In metric mode the value is returned unchanged, without rounding.
			if (m_intDataUnit>0)
			{
				dblValue = dblValue / 25.4;
				dblValue = RoundToLarger(dblValue, m_intInchDecimals);
			}
			return(dblValue);
		}

		protected double ConvertUnitToInch(int intAxisIndex, double dblValue, string strSource, int intErrorCode)
		{
			string strLastError;
			NotSupportedException objNotSupportedException = null;
			ApplicationException objApplicationException = null;
			Exception ex = null;
			// Axis-aware conversion: only axes that GetAxisType reports as Linear are divided by
			// 25.4, and other axis types come back unchanged. Metric data skips GetAxisType
			// entirely.
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = "";
			string strLogMessage = "";
			string strFunctionName = "ConvertUnitToInch";
			bool blnError = false;
			try
			{		
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intAxisIndex {0}",intAxisIndex.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("strSource {0}",strSource.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("dblValue {0}",dblValue.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";

				strLogMessage = strLogMessage + string.Format("convert unit to inch for value = {0}, axis index {1}",dblValue.ToString(),intAxisIndex.ToString());
				if (m_intDataUnit>0)
				{
					Enumerations.AxisTypeEnum enAxisType;
					enAxisType = GetAxisType(intAxisIndex);
					if (enAxisType == Enumerations.AxisTypeEnum.Linear)
					{
						dblValue = dblValue / 25.4;
						dblValue = RoundToLarger(dblValue, m_intInchDecimals);
					}
				}
				// The returned value is captured before the finally block logs at logAll.
				return(dblValue);
			}
			catch (NotSupportedException exNot)
			{
				objNotSupportedException = exNot;
				// ThrowNE rethrows as a new NotSupportedException whose message has strSource as
				// its context. ThrowAE below does the same for ApplicationException.
				ThrowNE(strSource, objNotSupportedException.Message);
			}
			catch (ApplicationException exApplication)
			{
				objApplicationException = exApplication;
				ThrowAE(strSource, objApplicationException.Message);
			}
			catch (Exception ex1)
			{
				ex = ex1;
				// AllExceptionHandler always throws, so the trailing return 0 is never reached at
				// run time.
				AllExceptionHandler("ConvertUnitToInch",strFunctionParameters,ex);
			}
			finally
			{
				// blnError stays false in this overload, so the log entry is written even after a
				// failure, provided the level allows it.
				LogMessage(strFunctionName, strFunctionParameters, strLogMessage, Enumerations.LoggingLevelEnum.logAll, blnError);
				Monitor.Exit(MonitorObject);
			}
			return 0;
		}
		protected double ConvertUnitToInch(int intAxisIndex, double dblValue)
		{
			string strLastError;
			Exception ex = null;
			// Same conversion rule as the overload above, but it rethrows NotSupportedException
			// and ApplicationException unchanged and logs the result at logGet.
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = "";
			string strBuf = "";
			string strFunctionName = "ConvertUnitToInch";
			bool blnError = false;
			try
			{		
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intAxisIndex {0}",intAxisIndex.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("dblValue {0}",dblValue.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";
				strBuf = string.Format("{0}{1}",strFunctionName, strFunctionParameters);
				if (m_intDataUnit>0)
				{
					Enumerations.AxisTypeEnum enAxisType;
					enAxisType = GetAxisType(intAxisIndex);
					if (enAxisType == Enumerations.AxisTypeEnum.Linear)
					{
						dblValue = dblValue / 25.4;
						dblValue = RoundToLarger(dblValue, m_intInchDecimals);
					}
				}
				return(dblValue);
			}
			catch (NotSupportedException)
			{
				throw;
			}
			catch (ApplicationException)
			{
				throw;
			}
			catch (Exception ex1)
			{
				ex = ex1;
				// Marks the failure so LogMessage skips its entry, because AllExceptionHandler
				// logs it at error level instead.
				blnError = true;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
			finally
			{
				// On success dblValue already holds the converted number, and on failure it still
				// holds whatever had been assigned when the exception occurred.
				strBuf = strBuf + string.Format("Return {0} - ",dblValue.ToString());
				LogMessage(strFunctionName, strFunctionParameters, strBuf, Enumerations.LoggingLevelEnum.logGet, blnError);
				Monitor.Exit(MonitorObject);
			}
			return 0;
		}

		protected double ConvertUnitToMM(double dblValue)
		{
			// In inch mode the input is first rounded to inch decimals, then multiplied by 25.4
			// and rounded to metric decimals, so 1 becomes 25.4. In metric mode it is only rounded
			// to metric decimals.
			if (m_intDataUnit>0)
			{
				dblValue = RoundToLarger(dblValue, m_intInchDecimals);
				dblValue = RoundToLarger(dblValue * 25.4, m_intMetricDecimals);
			}
			else
			{
				dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
			}
			return(dblValue);
		}
		protected double ConvertUnitToMM(int intAxisIndex, double dblValue, string strSource, int intErrorCode)
		{
			string strLastError;
			NotSupportedException objNotSupportedException = null;
			ApplicationException objApplicationException = null;
			Exception ex = null;
			// Axis-aware millimetre conversion. In inch mode, Linear axes are rounded to inch
			// decimals and scaled by 25.4, while other axes are only rounded to metric decimals.
			// Metric data is always rounded to metric decimals.
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = "";
			string strLogMessage = "";
			string strFunctionName = "ConvertUnitToMM";
			bool blnError = false;
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intAxisIndex {0}",intAxisIndex.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("strSource {0}",strSource.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("dblValue {0}",dblValue.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";

				strLogMessage = strLogMessage + string.Format("convert unit to MM for value = {0}, axis index {1}",dblValue.ToString(),intAxisIndex.ToString());
				Enumerations.AxisTypeEnum enAxisType;
				// Unlike ConvertUnitToInch, GetAxisType runs even for metric data, so an axis
				// index that GetAxisType rejects fails in both unit modes.
				enAxisType = GetAxisType(intAxisIndex);
				if (m_intDataUnit>0)
				{
					if (enAxisType == Enumerations.AxisTypeEnum.Linear)
					{
						dblValue = RoundToLarger(dblValue, m_intInchDecimals);
						dblValue = RoundToLarger(dblValue * 25.4, m_intMetricDecimals);
					}
					else
					{
						dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
					}
				}
				else
				{	
					dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
				}

				return(dblValue);
			}
			catch (NotSupportedException exNot)
			{
				objNotSupportedException = exNot;
				// Rethrows with strSource as the message context, while ThrowAE below keeps
				// ApplicationException as the type.
				ThrowNE(strSource, objNotSupportedException.Message);
			}
			catch (ApplicationException exApplication)
			{
				objApplicationException = exApplication;
				ThrowAE(strSource, objApplicationException.Message);
			}
			catch (Exception ex1)
			{
				ex = ex1;
				AllExceptionHandler("ConvertUnitToMM",strFunctionParameters,ex);
			}
			finally
			{
				// Logged at logAll on every path, because blnError is never set here.
				LogMessage(strFunctionName, strFunctionParameters, strLogMessage, Enumerations.LoggingLevelEnum.logAll, blnError);
				Monitor.Exit(MonitorObject);
			}
			return 0;
		}
		protected double ConvertUnitToMM(int intAxisIndex, double dblValue)
		{
			string strLastError;
			Exception ex = null;			
			// Same rounding rule as the overload above, but it rethrows the typed exceptions
			// unchanged and logs the result at logGet.
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = "";
			string strFunctionName = "ConvertUnitToMM";
			string strBuf = "";
			bool blnError = false;
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("intAxisIndex {0}",intAxisIndex.ToString());
				strFunctionParameters = strFunctionParameters + ", ";
				strFunctionParameters = strFunctionParameters + string.Format("dblValue {0}",dblValue.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";
				strBuf = string.Format("{0}{1}",strFunctionName, strFunctionParameters);
				Enumerations.AxisTypeEnum enAxisType;
				// GetAxisType is called before the unit test here as well.
				enAxisType = GetAxisType(intAxisIndex);
				if (m_intDataUnit>0)
				{
					if (enAxisType == Enumerations.AxisTypeEnum.Linear)
					{
						dblValue = RoundToLarger(dblValue, m_intInchDecimals);
						dblValue = RoundToLarger(dblValue * 25.4, m_intMetricDecimals);
					}
					else
					{
						dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
					}
				}
				else
				{	
					dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
				}
				return(dblValue);
			}
			catch (NotSupportedException)
			{
				throw;
			}
			catch (ApplicationException)
			{
				throw;
			}
			catch (Exception ex1)
			{
				ex = ex1;
				// Suppresses the normal log entry because AllExceptionHandler records the error.
				blnError = true;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
			finally
			{
				// The log shows the rounded result on success.
				strBuf = strBuf + string.Format("Return {0} - ",dblValue.ToString());
				LogMessage(strFunctionName, strFunctionParameters, strBuf, Enumerations.LoggingLevelEnum.logGet, blnError);
				Monitor.Exit(MonitorObject);
			}
			return 0;
		}

		protected int ConvertUnitToFeetPerMinute(int intValue)
		{
			// Inch mode scales by feet per metre and the int cast truncates toward zero, so 100
			// becomes 328 (from 328.08). Metric values are returned unchanged.
			if (m_intDataUnit>0)
			{
				intValue = (int)(intValue * 3.280839895);
			}
			return(intValue);			
		}
		protected int MMToMicron(double dblValue)
		{
			// Scales millimetres to integer units using m_intMetricConversionUnit. Convert.ToInt32
			// rounds halves to even: 1.2345 mm gives 12345 with micron on, and 1234.5 rounds to
			// 1234 with micron off.
			return (Convert.ToInt32(m_intMetricConversionUnit * dblValue));
		}
		protected double MicronToMM(int intValue)
		{
			double dblRet;
			// The inverse of MMToMicron, done in floating point: 12345 with micron on gives
			// 1.2345.
			dblRet = (double)intValue/(double)m_intMetricConversionUnit;
			return(dblRet);
		}
		//*************************************************
		// Category - Feature set
		// 		Method to make sure given feature set is valid before usage
		//		Logic is the same as ValidateFunction
		//***************************************************
		protected void ValidateFeatureSet(int intFeatureSetIndex, string strSource)
		{
			// Same check as ValidateFunction, but the error code suffix is always 0000, whatever
			// the feature index.
			bool blnAllowFunction = Convert.ToBoolean(m_arFunctionList.GetValue(intFeatureSetIndex));
			if (blnAllowFunction == false)
			{
				string strLastError = "";
				string strErrorCode;
				strErrorCode = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, 0);
				strLastError = strLastError + string.Format ("{0} Failed to {1} - {2}", strErrorCode.ToString(), strSource.ToString(), string.Format("Invalid operation - Function cannot be supported by current NC version"));
				throw new NotSupportedException(strLastError.ToString());
			}

		}

		protected int GetSubSystem(Enumerations.SubSystemEnum enSubSystem, string strSource, int intErrorCode)
		{
			// Maps each subsystem enum value to the fixed number that this method returns for the
			// control library. The numbers are not in enum order, e.g. NC_RUN_3 gives 7 and
			// NC_PANEL_3 gives 9.
			switch (enSubSystem)
			{
				case Enumerations.SubSystemEnum.NC_RUN:
					return 0;
				case Enumerations.SubSystemEnum.NC_RUN_1:
					return 5;
				case Enumerations.SubSystemEnum.NC_RUN_2:
					return 6;
				case Enumerations.SubSystemEnum.NC_PANEL:
					return 19;
				case Enumerations.SubSystemEnum.NC_PANEL_1:
					return 20;
				case Enumerations.SubSystemEnum.NC_PANEL_2:
					return 21;
				case Enumerations.SubSystemEnum.NC_AL:
					return 22;
				case Enumerations.SubSystemEnum.NC_AR:
					return 23;
				case Enumerations.SubSystemEnum.NC_BL:
					return 24;
				case Enumerations.SubSystemEnum.NC_BR:
					return 25;
				case Enumerations.SubSystemEnum.NC_2AL:
					return 26;
				case Enumerations.SubSystemEnum.NC_RUN_3:
					return 7;
				case Enumerations.SubSystemEnum.NC_PANEL_3:
					return 9;
				case Enumerations.SubSystemEnum.NC_CL:
					return 28;
				case Enumerations.SubSystemEnum.NC_CR:
					return 29;
				default:
				    // An enum value with no case, including an undefined cast value, throws
				    // NotSupportedException with the raw number.
				    string strErrorCode = GetErrorCode(intErrorCode);
					throw(new NotSupportedException(string.Format("{0} Failed to {1} - {2}",strErrorCode.ToString(),strSource.ToString(),string.Format("Sub system {0} is not valid ",((int)enSubSystem).ToString())).ToString()));
			}
		}

		protected int GetMacManSubSystem(Enumerations.MacManSubSystemEnum enSubSystem, string strSource, int intErrorCode)
		{
			// Same table-lookup pattern for the MacMan subsystem: three known values, and any
			// other value throws.
			switch (enSubSystem)
			{
				case Enumerations.MacManSubSystemEnum.CurrentSubSystem:
					return 1;
				case Enumerations.MacManSubSystemEnum.SubSystem_1:
					return 33;
				case Enumerations.MacManSubSystemEnum.SubSystem_2:
					return 34;
				default:
					string strErrorCode = GetErrorCode(intErrorCode);
					throw(new NotSupportedException(string.Format("{0} Failed to {1} - {2}",strErrorCode.ToString(),strSource.ToString(),string.Format("MacMan sub system {0} is not valid ",((int)enSubSystem).ToString())).ToString()));
			}
		}

		protected int GetMachineSide(Enumerations.MachineSideEnum enMachineSide, string strSource, int intErrorCode)
		{			
			// Right side gives 5 and left side gives 55. Any other value falls out of the switch
			// to the throw below.
			switch (enMachineSide)
			{
				case Enumerations.MachineSideEnum.RightSide:
					return 5;
				case Enumerations.MachineSideEnum.LeftSide:
					return 55;
			}

			string strErrorCode;
			// The error code is built inline in the same form as GetErrorCode.
			strErrorCode = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intErrorCode);
			throw(new NotSupportedException(string.Format("{0} Failed to {1} - {2}",strErrorCode.ToString(),strSource.ToString(),string.Format("machine side {0} is not valid ",((int)enMachineSide).ToString())).ToString()));
		}

		protected void ThrowAE(string strMessage, string strError)
		{			
			// Always throws ApplicationException. The format specifiers have no effect on string
			// arguments, so the code is "E0100" + class id + "5000", e.g. "E0100075000 Failed to
			// <message> - <error>" for class id "07".
			string strTemp;
			int intTemp = 5000;
			strTemp = string.Format("E{0:0000}{1:000}{2:0000}","0100", m_strClassId.ToString(), intTemp.ToString());
			throw (new ApplicationException(string.Format("{0} Failed to {1} - {2}",strTemp.ToString(),strMessage.ToString(),strError.ToString()).ToString()));
		}

		protected void ThrowSpecE(string strMessage, string strError)
		{			
			// Always throws CAPISpecException with code suffix 0000 and the same "Failed to"
			// layout.
			string strTemp;
			int intTemp = 0;
			strTemp = string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intTemp);
			throw (new CAPISpecException(string.Format("{0} Failed to {1} - {2}",strTemp,strMessage,strError).ToString()));
		}

		protected void ThrowNE(string strMessage, string strError)
		{			
			// Same code text as ThrowAE, "E0100" + class id + "5000", but the exception thrown is
			// NotSupportedException.
			string strTemp;
			int intTemp = 5000;
			strTemp = string.Format("E{0:0000}{1:000}{2:0000}","0100", m_strClassId.ToString(), intTemp.ToString());
			throw (new NotSupportedException(string.Format("{0} Failed to {1} - {2}",strTemp.ToString(),strMessage.ToString(),strError.ToString()).ToString()));
		}

		protected string GetErrorCode(int intErrorCode)
		{
			// For example, class id "07" and code 12 give "E0100070012". The 0000 format sets only
			// a minimum width, so 12345 gives "E01000712345".
			return string.Format("E{0}{1}{2:0000}","0100", m_strClassId, intErrorCode);
		}

		protected void CheckIntExtToolNo(int intToolNo, string strMessage)
		{
			// A negative tool number is reported as not registered, zero as not mounted, and any
			// positive number passes silently.
			if (intToolNo<0)
			{
				ThrowNE(strMessage,string.Format("Unable to get internal/external tool - Tool is not registered with system yet - {0}",intToolNo.ToString()));
			}
			if (intToolNo==0)
			{
				ThrowNE(strMessage,string.Format("Unable to get internal/external tool - Tool is not mounted in the ATC/Turret yet - {0}",intToolNo.ToString()));
			}
		}

		protected void CheckP300ControlType(string strMessage)
		{
			// Rejects the P300M group and every type numerically below it, so only types ordered
			// after that member pass.
			if (m_enControlType <= Enumerations.ControlTypeEnum.P300M_P300MA_P300MB_P200MA_P200MB_P200MC)
			{
				ThrowNE(strMessage,string.Format("Function cannot be supported in current control type - {0}",m_enControlType.ToString()));
			}
		}

		protected void CheckSpecialControlType(string strMessage)
		{
			// Above the P300M group, only special control types pass. Types at or below the group
			// always pass this check.
			if (m_enControlType > Enumerations.ControlTypeEnum.P300M_P300MA_P300MB_P200MA_P200MB_P200MC && m_blnSpecialControlType == false)
			{
				ThrowNE(strMessage,string.Format("Function cannot be supported in current control type - {0}",m_enControlType.ToString()));
			}
		}

		protected void CheckStandardControlType(int intFunctionId, string strMessage)
		{
			// The mirror of CheckSpecialControlType: above the P300M group, special types are
			// rejected. intFunctionId is not used in the check or the message.
			if (m_enControlType > Enumerations.ControlTypeEnum.P300M_P300MA_P300MB_P200MA_P200MB_P200MC && m_blnSpecialControlType == true)
			{
				ThrowNE(strMessage,string.Format("Function cannot be supported in current control type - {0}",m_enControlType.ToString()));
			}

		}

		protected void NotSupportedControlType(Enumerations.ControlTypeEnum enControlType, string strMessage)
		{
			// Rejects exactly one type, with no ordering involved.
			if (m_enControlType == enControlType) 
			{
				ThrowNE(strMessage,string.Format("Function cannot be supported in current control type - {0}",m_enControlType.ToString()));
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsSpecialControlType()
		{
			// Plain read of the static flag.
			return(m_blnSpecialControlType);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsSubMagazine()
		{
			// The result comes straight from the spec-code lookup for this argument pair.
			return (GetPLCSpecCode(17,7));
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsMultiChainMagazinesIndependentMotors()
		{
			// Uses the second spec-code lookup, unlike IsMultiChainMagazinesSingleMotor below.
			return (GetPLCSpecCode2(44,5));
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsMultiChainMagazinesSingleMotor()
		{
			return (GetPLCSpecCode(26,4));
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsMatrixATCType()
		{
			// True if any of the three lookups is true. They run in order and stop at the first
			// true one.
			if (GetPLCSpecCode2(41,4))
				return true;
			if (GetPLCSpecCode2(44,4))
				return true;
			return (GetPLCSpecCode3(65,5));
		}

		[return: MarshalAs(UnmanagedType.U1)]
		protected bool IsSingleChainATCType()
		{
			// True as soon as one of the eight lookups is true. The final lookup decides only when
			// all earlier ones are false.
			if (GetPLCSpecCode(17,5))
				return true;
			if (GetPLCSpecCode(17,6))
				return true;
			if (GetPLCSpecCode(15,4))
				return true;
			if (GetPLCSpecCode2(41,7))
				return true;
			if (GetPLCSpecCode2(41,5))
				return true;
			if (GetPLCSpecCode2(61,0))
				return true;
			if (GetPLCSpecCode2(41,2))
				return true;
			return (GetPLCSpecCode2(57,6));
		}
//**************************************************************
// Private Method
//**************************************************************
		private void ValidateDependencyFiles()
		{
			string strFunctionParameters = "";
			string strMessage = "";
			Exception ex = null;
			FileNotFoundException exFNF = null;
			string strError;
			
			Monitor.Enter(MonitorObject);
			strFunctionParameters = "";
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + ") - ";

				strMessage = strMessage + string.Format("{0}","Validate dependency files version");
				strError = string.Format("Lorvelio.CLDATAPI.dll requires file {0}",LocalPath("C:\\OSP-P\\Shareddll\\LDATAPI.dll"));
				// CheckFileVersion with blnLessThan false means the file must be at or above
				// 1.0.2.0.
				if (CheckFileVersion(LocalPath("C:\\OSP-P\\Shareddll\\LDATAPI.dll"), 1, 0, 2, 0, false) == false)
				{
					strError = string.Format("Lorvelio.CLDATAPI.dll requires {0} file having verion {1} or above",LocalPath("C:\\OSP-P\\Shareddll\\LDATAPI.dll"),"1.0.2.0");
					// ThrowAE's ApplicationException is caught by the general catch below and
					// rewrapped as a plain Exception with the method prefix.
					ThrowAE(strMessage,strError);
				}
				m_blnValidateDependencyFiles = true;
			}
			catch (FileNotFoundException filenot)
			{
				// Handles a FileNotFoundException that reaches this try block by turning it into
				// ApplicationException with the file message.
				exFNF = filenot;
				strError = string.Format("Lorvelio.CLDATAPI.dll requires {0} file.",exFNF.Message);
				ThrowAE(strMessage,strError);
				
			}
			catch(Exception ex1)
			{
				ex = ex1;
				throw(new Exception(string.Format("Exception occurs in CBase::ValidateDependency() - {0}",ex.Message)));
			}
			finally
			{
				// Releases the lock after any of the paths above.
				Monitor.Exit(MonitorObject);
			}
		}

		private string GetExceptionErrorCode(int intErrorCode)
		{
			// Adds 5000 to the function code so that exception-wrapper codes sit apart from direct
			// error codes. Function code 12 with class id "07" gives "E0100075012", and 0 gives
			// "E0100075000".
			return string.Format("E{0:0000}{1:000}{2:0000}","0100", m_strClassId.ToString(), intErrorCode + 5000);
		}

		private string GetErrorNumberFromErrorMessage(string strErrorCode)
		{
				// Keeps the first 12 characters. Substring throws ArgumentOutOfRangeException for
				// any string shorter than 12.
				return (strErrorCode.Substring(0, 12));
		}

		private string GetFileVersion(string strFilePath)
		{
			string strFunctionParameters = "";
			// Returns the file version as "major,minor,build,private", e.g. "1,0,2,0". A missing
			// file's FileNotFoundException and a null path's ApplicationException pass through
			// unchanged.
			Monitor.Enter(MonitorObject);
			string strLogMessage = null;
			string strFunctionName = "GetFileVersion";
			bool blnError = false;
			string strRet = null;			
			try
			{
				if (strFilePath == null)
				{
					ThrowAE(string.Format("{0}","get file version - "), string.Format("{0}","Invalid file name"));
				}
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("strFilePath {0}",strFilePath.ToString());
				strFunctionParameters = strFunctionParameters + ") - ";
				strLogMessage = string.Format("get file verion for {0}",strFilePath.ToString());
				FileVersionInfo objVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath);
				// Comma-separated text in the same shape as the version text built in
				// CheckFileVersion's log message.
				strRet = string.Format("{0},{1},",objVersionInfo.FileMajorPart.ToString(),objVersionInfo.FileMinorPart.ToString());
				strRet = strRet + string.Format("{0},{1}",objVersionInfo.FileBuildPart.ToString(),objVersionInfo.FilePrivatePart.ToString());
				return strRet;
			}
			catch(FileNotFoundException)
			{
				throw;
			}
			catch (NotSupportedException)
			{
				throw;
			}
			catch (ApplicationException)
			{
				throw;
			}
			catch (Exception ex)
			{
				// Suppresses the normal log entry because AllExceptionHandler records the failure.
				blnError = true;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
			finally
			{
				// On a failure path strRet is still null, and it prints as empty in the log.
				strLogMessage = strLogMessage + string.Format(" Return {0},",strRet);
				LogMessage(strFunctionName,strFunctionParameters,strLogMessage,Enumerations.LoggingLevelEnum.logGet,blnError);
				Monitor.Exit(MonitorObject);
			}
			return null;
		}

		private void CheckFeatures()
		{
			bool blnFeatureIsAllowed = false;
			string strFunctionParameters = "";
			Exception ex = null;
			string strFunctionName = "CheckFeatures";
			Exception ex2;
			// Fills m_arMasterFunctionList positionally: index 0 is a false placeholder, index 1
			// is the 8-digit tool ID feature and index 2 is the user task I/O variable feature.
			// Each call appends three more entries, so the indexes hold only for the first call on
			// an empty list.
			Monitor.Enter(MonitorObject);
			string strError;
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + ") - ";
				// ToString() is called on the licence path, so it must be set before this runs.
				string strLogMessage2 = string.Format("check features in license file {0}",m_strLicenseFilePath.ToString());

				m_arMasterFunctionList.Add(false);

				//---------------   8 Digits Tool ID -------------------
				m_strFeatureName = "Lorvelio.Lathe.8DigitsToolID";
				m_strFeatureVersion = "1.0";
				m_strFeatureLabel = "Lorvelio.Lathe.8DigitsToolID";
				try 
				{
					// A successful CheckOut marks the feature allowed, and an ApplicationException
					// from it means the feature is simply not licensed.
					m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
					blnFeatureIsAllowed = true;
				}
				catch (ApplicationException)
				{
					blnFeatureIsAllowed = false;
				}
				catch(Exception ex1)
				{
					ex2 = ex1;
					strError = string.Format("Failed to check 8 Digits Tool ID feature - {0}",ex2.Message);
					// Any other CheckOut failure stops the whole check through ThrowAE. The outer
					// ApplicationException catch rethrows it, and this feature's entry is never
					// appended.
					ThrowAE(strError,"");
				}
				// Appends the result for this feature, so the append order fixes its index.
				m_arMasterFunctionList.Add(blnFeatureIsAllowed);

				//---------------   External I/O Variable -------------------
				m_strFeatureName = "Lorvelio.Lathe.UserTaskIOVariable";
				m_strFeatureVersion = "1.0";
				m_strFeatureLabel = "UserTaskIOVariable";
				try 
				{
					// Same check-out pattern for the second feature. blnFeatureIsAllowed is
					// reassigned on every path, so the first result does not carry over.
					m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
					blnFeatureIsAllowed = true;
				}
				catch (ApplicationException)
				{
					blnFeatureIsAllowed = false;
				}
				catch(Exception ex1)
				{
					ex2 = ex1;
					strError = string.Format("Failed to check External I/O Variable - {0}",ex2.Message);
					ThrowAE(strError,"");
				}
				m_arMasterFunctionList.Add(blnFeatureIsAllowed);

				return;
			}
			catch(FileNotFoundException )
			{
				throw;
			}
			catch (NotSupportedException)
			{
				throw;
			}
			catch (ApplicationException)
			{
				throw;
			}
			catch (Exception ex1)
			{
				ex = ex1;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
			finally
			{
				// Runs whether the checks succeed or fail, logging at logAll when the instance
				// level allows it.
				LogMessage(strFunctionName,strFunctionParameters,Enumerations.LoggingLevelEnum.logAll);
				Monitor.Exit(MonitorObject);
			}
			return;
		}

		private void RegisterOSPSpec(string strRegistryKey)
		{
			string strFunctionParameters = "";
			RegistryKey objKey = null;
			string strLogMessage = "";
			string strFunctionName = MethodBase.GetCurrentMethod().ToString();
			Exception ex = null;
			// Records the control type and micron option under the given HKEY_CURRENT_USER subkey,
			// opening it writable or creating it when missing. Any failure goes through
			// AllExceptionHandler, and the finally block logs at logSet.
			Monitor.Enter(MonitorObject);
			bool blnError = false;
			try
			{
				strFunctionParameters = strFunctionParameters + "(";
				strFunctionParameters = strFunctionParameters + string.Format("strRegistryKey {0}",strRegistryKey);
				strFunctionParameters = strFunctionParameters + ") - ";
				strLogMessage = strLogMessage + string.Format("write registry {0}",strRegistryKey);

				objKey = Registry.CurrentUser;
				objKey = objKey.OpenSubKey(strRegistryKey,true);
				// OpenSubKey returns null for a missing key, and CreateSubKey then makes it.
				if (objKey == null)
				{					
					objKey = Registry.CurrentUser.CreateSubKey(strRegistryKey);
				}
				// Stored as the control type's integer written as a string, not as the enum name.
				objKey.SetValue("OSPCONTROL", ((int)m_enControlType).ToString());

				// RegistryKey.SetValue stores a bool as its ToString() text, "True" or "False", in
				// a string value.
				objKey.SetValue("MICRON",m_blnMicronOption);
				return;
			}
			catch (Exception ex1)
			{
				ex = ex1;
				// Suppresses the logSet entry, because the error is logged by AllExceptionHandler.
				blnError = true;
				AllExceptionHandler(strFunctionName,strFunctionParameters,ex);
			}
			finally
			{
				LogMessage(strFunctionName,strFunctionParameters,strLogMessage, Enumerations.LoggingLevelEnum.logSet, blnError);
				Monitor.Exit(MonitorObject);
			}
		}
//
// class constructor
//
		static CBase()
		{
		}


	}
}
