/*
 * Two CBase-derived classes work with axis and ball-screw data. CAxis reads feed hold, actual and
 * commanded feedrate, and feedrate override. For each read it hands ReadData a name, a log line
 * and a lambda that fills a ref value from m_objApi for m_nSubSystem. CAxis also sets the length
 * data unit, maps axis indexes to linear or rotary, and has private validators that pass indexes
 * outside an accepted set to ThrowNE. CBallScrew fixes PEC limit values in its constructor and has
 * its own SetDataUnit. The hand-written methods lock MonitorObject before try, then log and unlock
 * in finally.
 */
using System;
using System.Threading;
using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI 
{
	public class CAxis : CBase
	{
		
		public CAxis() : base("013", "CAxis") 
		{
		}

		/// <summary>
		/// True while the slide is held (feed hold on).
		/// </summary>
		public bool GetFeedHold()
		{
			// Any nonzero byte counts as held. The value is read as an sbyte, so 0xFF, seen as -1,
			// is also true.
			return ReadData<sbyte>("GetFeedHold", "() - ", (ref sbyte n) => m_objApi.GetByte(1012, 0, 0, ref n, m_nSubSystem)) != 0;
		}

		/// <summary>
		/// Actual feedrate in mm/min, or inch/min in inch data unit.
		/// </summary>
		public double GetActualFeedrate()
		{
			// The float read here goes through ConvertUnitToInch before it is returned, as does
			// the commanded feedrate below. The override value is returned without that
			// conversion.
			return ConvertUnitToInch(ReadData<double>("GetActualFeedrate", "() - ", (ref double d) => m_objApi.GetFloat(3115, 0, 0, ref d, m_nSubSystem)));
		}

		/// <summary>
		/// Commanded feedrate in mm/min, or inch/min in inch data unit.
		/// </summary>
		public double GetCommandFeedrate()
		{
			return ConvertUnitToInch(ReadData<double>("GetCommandFeedrate", "() - ", (ref double d) => m_objApi.GetFloat(3218, 0, 0, ref d, m_nSubSystem)));
		}

		/// <summary>
		/// Feedrate override in percent.
		/// </summary>
		public int GetFeedrateOverride()
		{
			// The short that is read is widened to int implicitly.
			return ReadData<short>("GetFeedrateOverride", "() - ", (ref short n) => m_objApi.GetSInt(2944, 0, 0, ref n, m_nSubSystem));
		}
		//=========================================================================
		// Function:		SetDataUnit
		//
		// Purpose:			This function sets the data unit for length.
		//=========================================================================
		public void SetDataUnit(DataUnitEnum  enDataUnit)
		{
			// m_intDataUnit is written while MonitorObject is held, so no other method locking the
			// same object sees it change midway.
			Monitor.Enter(MonitorObject);
			string strLog		= "";
			string strDebug		= "";	
			string strSource	= "SetDataUnit";
			bool blnCatch		= false;
			strLog				= "";
			strDebug			= "";
			try
			{
				#region check validity
				// log info
				strLog			= strLog		+ "(";
				strLog			= strLog		+ string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));
				strLog			= strLog		+ ") - ";
				strLog			= strLog		+ string.Format("SubSystemEnum {0} - "
					, Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
				strDebug		= string.Format("set datat unit value = {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));
				// Convert.ToInt32 maps false to 0 for millimetres and true to 1 for inches, so
				// only 0 or 1 are ever stored.
				switch (enDataUnit)
				{
					case DataUnitEnum.Unit_mm: 
						m_intDataUnit		= Convert.ToInt32(false);
						break;
					case DataUnitEnum.Unit_Inch:
						m_intDataUnit		= Convert.ToInt32(true);
						break;
					default:
					{
						string strErrMsg	= string.Format("{0}", "Invalid data unit");
						// An unlisted enum value goes to ThrowNE with strDebug as its first
						// argument. This method has no rethrow clauses, so whatever ThrowNE raises
						// is caught below and passed to AllExceptionHandler with blnCatch set. If
						// ThrowNE returns instead, the unit falls back to inch (1).
						ThrowNE(strDebug, strErrMsg);
						m_intDataUnit		= Convert.ToInt32(true);
						break;
					}						
				}
				#endregion
			}				
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource, strLog, exc);
			}
			finally
			{										
				// The entry is logged at logSet level, and blnCatch tells LogMessage whether the
				// handler ran.
				LogMessage(strSource, strLog, strDebug, LoggingLevelEnum.logSet, blnCatch);
				Monitor.Exit(MonitorObject);
			}
		}
		//=========================================================================
		// Returns the axis type.
		//=========================================================================
		public AxisTypeEnum GetAxisType(AllAxisIndexEnum  enAxisIndex)
		{
			// The lock is held for the whole lookup and released in finally on every path,
			// including the early returns.
			Monitor.Enter(MonitorObject);
			sbyte sMinorIndex   = default(sbyte);
			string				strLog		= "";
			string				strDebug	= "";	
			string				strSource	= "GetAxisType";
			int					intRetCode	= 0;
			AxisTypeEnum				enAxisType = default(AxisTypeEnum);
			bool				blnCatch		= false;
			strLog					= "";
			strDebug				= "";
			try
			{
				#region check validity
				// log info
				strLog				= strLog		+ "(";
				strLog				= strLog		+ string.Format("enAxisIndex {0}", Enum.GetName(typeof(AllAxisIndexEnum), (int)enAxisIndex));
				strLog				= strLog		+ ") - ";
				strLog				= strLog		+ string.Format("SubSystemEnum {0} - "
					, Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
				strDebug			= string.Format("get axis type for axis {0}", Enum.GetName(typeof(AllAxisIndexEnum), (int)enAxisIndex));
				// X, Z, W, XI, YI, ZI and YS, and the XIR, YIR and ZIR group, are linear; C and BA
				// are rotary. Every other value, including RT and each SUB_RT entry, takes the
				// default branch.
				switch (enAxisIndex)
				{
					case AllAxisIndexEnum.X_Axis:
					case AllAxisIndexEnum.Z_Axis:
					case AllAxisIndexEnum.W_Axis:
					case AllAxisIndexEnum.XI_Axis:
					case AllAxisIndexEnum.YI_Axis:
					case AllAxisIndexEnum.ZI_Axis:
					case AllAxisIndexEnum.YS_Axis:
						// set minor index value for get function 
						sMinorIndex = 0;
						enAxisType = AxisTypeEnum.Linear;
						break;
					case AllAxisIndexEnum.C_Axis:
					case AllAxisIndexEnum.BA_Axis: 
						// set minor index value for get function 
						sMinorIndex = 1;
						enAxisType = AxisTypeEnum.Rotary;
						break;
					case AllAxisIndexEnum.XIR_Axis:
					case AllAxisIndexEnum.YIR_Axis:
					case AllAxisIndexEnum.ZIR_Axis:
						// set minor index value for get function 
						sMinorIndex = 0;
						enAxisType = AxisTypeEnum.Linear;
						break;
					default:
					{
						int iValue     = (int)enAxisIndex;
						string strErrMsg = string.Format("Invalid axis index {0}", iValue.ToString());
						ThrowNE(strDebug, strErrMsg);
					}
					// If ThrowNE returns, Linear is returned for the invalid index. If it throws,
					// the catch below passes the exception to AllExceptionHandler, and Linear
					// comes from the final return if that handler returns.
					return AxisTypeEnum.Linear;
				}
				#endregion

				// Storing the int value lets the finally log the result's name. On paths that skip
				// this line the stored value stays 0.
				intRetCode = (int)enAxisType;
				return enAxisType;
			}
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource, strLog, exc);
			}
			finally
			{
				strDebug			= strDebug		+ string.Format(" Return {0},", Enum.GetName(typeof(AxisTypeEnum), intRetCode));
                LogMessage(strSource, strLog, strDebug, LoggingLevelEnum.logGet, blnCatch);
				Monitor.Exit(MonitorObject);
			}

			return AxisTypeEnum.Linear;
		}
		//=========================================================================
		// Function:	ValidateAllAxisIndex
		//
		// Purpose:		To determine the volidity of the index to the all axis index
		//=========================================================================
		private void ValidateAllAxisIndex(AllAxisIndexEnum enAxisIndex, string strSource, int intErrorCode)
		{

			// The method takes the caller's name as strSource, so a rejected index is reported
			// under the caller rather than under this method.
			Monitor.Enter(MonitorObject);


			string strLog		= "";
			string strDebug		= "";	
			string strSource1	= "ValidateAllAxisIndex";
			bool blnCatch		= false;
			strLog				= "";
			strDebug			= "";
			try
			{
				strLog			= strLog		+ "(";
				strLog			= strLog		+ string.Format("enAxisIndex {0}", Enum.GetName(typeof(AllAxisIndexEnum), (int)enAxisIndex));
				strLog			= strLog		+ ", ";
				strLog			= strLog		+ string.Format("strSource {0}", strSource);
				strLog			= strLog		+ ") - ";
				strLog			= strLog		+ string.Format("SubSystemEnum {0} - "
					, Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
				// Accepts the listed axes plus SUB_RT_07 and SUB_RT_08. SUB_RT_01 to SUB_RT_06, RT
				// and any value not listed go to ThrowNE; a valid index simply returns.
				switch (enAxisIndex)
				{
					case AllAxisIndexEnum.X_Axis: 
					case AllAxisIndexEnum.Z_Axis:
					case AllAxisIndexEnum.C_Axis:
					case AllAxisIndexEnum.W_Axis:
					case AllAxisIndexEnum.XI_Axis:
					case AllAxisIndexEnum.YI_Axis:
					case AllAxisIndexEnum.ZI_Axis:
					case AllAxisIndexEnum.YS_Axis:
					case AllAxisIndexEnum.XIR_Axis:
					case AllAxisIndexEnum.YIR_Axis:
					case AllAxisIndexEnum.ZIR_Axis:
					case AllAxisIndexEnum.BA_Axis:
					case AllAxisIndexEnum.SUB_RT_07:
					case AllAxisIndexEnum.SUB_RT_08:
						break;
					case AllAxisIndexEnum.SUB_RT_01: 
					case AllAxisIndexEnum.SUB_RT_02: 
					case AllAxisIndexEnum.SUB_RT_03: 
					case AllAxisIndexEnum.SUB_RT_04: 
					case AllAxisIndexEnum.SUB_RT_05: 
					case AllAxisIndexEnum.SUB_RT_06: 
					case AllAxisIndexEnum.RT:
					default:
						string strErrMsg = string.Format("{0}", "Invalid Axis index");
						ThrowNE(strSource, strErrMsg);
						break;
				}
			}
			catch (NotSupportedException)
			{
				// These two exception types reach the caller unchanged. Other exceptions go to
				// AllExceptionHandler, and the lock is still released in finally.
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
                // This three-argument LogMessage overload takes neither strDebug nor blnCatch and
                // logs at logAll level.
                LogMessage(strSource1, strLog, LoggingLevelEnum.logAll);
				Monitor.Exit(MonitorObject);
			}
		}
		//=========================================================================
		// Function:	ValidateAxisIndex1
		//
		// Purpose:		To determine the validity of the index to the axis index1
		//=========================================================================
		private void ValidateAxisIndex1(AxisIndex1Enum enAxisIndex, string strSource, int intErrorCode)
		{

			Monitor.Enter(MonitorObject);


			string strLog		= "";
			string strDebug		= "";	
			string strSource1	= "ValidateAxisIndex1";
			bool blnCatch		= false;
			strLog				= "";
			strDebug			= "";
			try
			{
				strLog			= strLog		+ "(";
				strLog			= strLog		+ string.Format("enAxisIndex {0}", Enum.GetName(typeof(AxisIndex1Enum), (int)enAxisIndex));
				strLog			= strLog		+ ", ";
				strLog			= strLog		+ string.Format("strSource {0}", strSource);
				strLog			= strLog		+ ") - ";
				strLog			= strLog		+ string.Format("SubSystemEnum {0} - "
					, Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
				// Applies the same rule as ValidateAllAxisIndex to AxisIndex1Enum. YS has no case
				// here, and SUB_RT is rejected along with SUB_RT_01 to SUB_RT_06.
				switch (enAxisIndex)
				{
					case AxisIndex1Enum.X_Axis:
					case AxisIndex1Enum.Z_Axis:
					case AxisIndex1Enum.C_Axis:
					case AxisIndex1Enum.W_Axis:
					case AxisIndex1Enum.XI_Axis:
					case AxisIndex1Enum.YI_Axis:
					case AxisIndex1Enum.ZI_Axis:
					case AxisIndex1Enum.XIR_Axis:
					case AxisIndex1Enum.YIR_Axis:
					case AxisIndex1Enum.ZIR_Axis:
					case AxisIndex1Enum.BA_Axis:
					case AxisIndex1Enum.SUB_RT_07:
					case AxisIndex1Enum.SUB_RT_08:
						break;
					case AxisIndex1Enum.SUB_RT:
					case AxisIndex1Enum.SUB_RT_01: 
					case AxisIndex1Enum.SUB_RT_02: 
					case AxisIndex1Enum.SUB_RT_03: 
					case AxisIndex1Enum.SUB_RT_04: 
					case AxisIndex1Enum.SUB_RT_05: 
					case AxisIndex1Enum.SUB_RT_06: 
					default:
						string strErrMsg = string.Format("{0}", "Invalid Axis index");
						ThrowNE(strSource, strErrMsg);
						break;
				}
			}
			catch (NotSupportedException)
			{
				// As in ValidateAllAxisIndex, these two exception types pass through unchanged,
				// and the finally logs and releases the lock.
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
                LogMessage(strSource1, strLog, LoggingLevelEnum.logAll);
				Monitor.Exit(MonitorObject);
			}
		}
		//=========================================================================
		// Function:	ValidateEncoderAxisIndex
		//
		// Purpose:		To determine the validity of the index to the encoder axis index
		//=========================================================================
		private void ValidateEncoderAxisIndex(AxisIndex2Enum enAxisIndex, string strSource, int intErrorCode)
		{
			// for the encoder data, not used for now
		}
	}
	/// <summary>
	/// Holds PEC limit values fixed at construction and a SetDataUnit with the same mapping as the
	/// one in CAxis.
	/// </summary>
	public class CBallScrew : CBase 
	{
		// Limit values for PEC
		private int m_intMaxPECPoint;
		/// <summary>
		/// The constructor sets the point count limit to 120 and the interval limits to whole
		/// numbers from 2 to 65. The data point limits are fractional, from -0.999 to 0.999.
		/// </summary>
		private int m_intMaxPECInterval;
		private int m_intMinPECInterval;
		private int m_intMaxPECStartingPoint;
		private int m_intMinPECStartingPoint;
		private double m_dblMaxPECDataPoint ;
		private double m_dblMinPECDataPoint ;
		/// <summary>
		/// The B-axis starting point limits stay just under 360 either way (±359.999). The B-axis
		/// interval and data point limits equal the general ones.
		/// </summary>
		private double m_dblMaxBAxisPECStartingPoint;
		private double m_dblMinBAxisPECStartingPoint;
		private double m_dblMaxBAxisPECInterval;
		private double m_dblMinBAxisPECInterval;
		private double m_dblMaxBAxisPECDataPoint ;
		private double m_dblMinBAxisPECDataPoint ;
		public CBallScrew() : base("014", "CBallScrew") 
		{
			// blnSucceeded becomes true only after every limit is assigned. If anything throws
			// first, the finally calls base.Dispose(true), so the partly built base object is
			// disposed before the exception leaves the constructor.
			bool blnSucceeded = false;

			try
			{
				m_intMaxPECPoint = 120;
				m_intMaxPECInterval = 65;
				m_intMinPECInterval = 2;
				m_dblMaxPECDataPoint = 0.999;
				m_dblMinPECDataPoint = -0.999;
				m_dblMaxBAxisPECStartingPoint = 359.999;
				m_dblMinBAxisPECStartingPoint = -359.999;
				m_dblMaxBAxisPECInterval = 65;
				m_dblMinBAxisPECInterval = 2;
				m_dblMaxBAxisPECDataPoint = 0.999 ;
				m_dblMinBAxisPECDataPoint = -0.999;
				blnSucceeded = true;
			}
			finally
			{
				if(!blnSucceeded)
				{
					base.Dispose(true);

				}
			}
		}
		//=========================================================================
		// Function:		SetDataUnit
		//
		// Purpose:			This function sets the data unit for length.
		//=========================================================================
		public void SetDataUnit(DataUnitEnum  enDataUnit)
		{
			Monitor.Enter(MonitorObject);
			string strLog		= "";
			string strDebug		= "";	
			string strSource	= "SetDataUnit";
			bool blnCatch		= false;
			strLog				= "";
			strDebug			= "";
			try
			{
				#region check validity
				// log info
				strLog			= strLog		+ "(";
				strLog			= strLog		+ string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));

				strLog			= strLog		+ ") - ";

				strLog			= strLog		+ string.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
				// strDebug is still empty here, so appending gives the same text that
				// CAxis.SetDataUnit assigns directly.
				strDebug		= strDebug		+ string.Format("set data unit value = {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));
				
				// Millimetres store 0 and inches store 1. An unlisted value goes to ThrowNE, and
				// if that returns the unit falls back to 1. Exceptions are handled by
				// AllExceptionHandler because nothing is rethrown.
				switch (enDataUnit)
				{
					case DataUnitEnum.Unit_mm: 
						m_intDataUnit		= Convert.ToInt32(false);
						break;
					case DataUnitEnum.Unit_Inch:
						m_intDataUnit		= Convert.ToInt32(true);
						break;
					default:
					{
						string strErrMsg	= string.Format("{0}", "Invalid data unit");
						ThrowNE(strDebug, strErrMsg);
						m_intDataUnit		= Convert.ToInt32(true);
						break;
					}						
				}									
				#endregion
			}
			catch (Exception exc)
			{
				blnCatch					= true;				
				AllExceptionHandler(strSource, strLog, exc);
			}
			finally
			{										
				LogMessage(strSource, strLog, strDebug, LoggingLevelEnum.logSet, blnCatch);
				Monitor.Exit(MonitorObject);
			}
			
		}
		//=========================================================================
		// Function:	ValidateAxisIndex2
		//
		// Purpose:		To determine the volidity of the index to the encoder axis index
		//=========================================================================
		private void ValidateAxisIndex2(AxisIndex2Enum enAxisIndex, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidateAxisIndex3
		//
		// Purpose:		To determine the volidity of the index to the axis index3
		//=========================================================================
		private void ValidateAxisIndex3(AxisIndex3Enum enAxisIndex, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECPoint
		//
		// Purpose:		To determine the volidity of the PEC point
		//=========================================================================
		private void ValidatePECPoint(int intValue, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECDataPoint
		//
		// Purpose:		To determine the volidity of the PEC data point
		//=========================================================================
		private void ValidatePECDataPoint(double dblValue, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECInterval
		//
		// Purpose:		To determine the volidity of the PEC interval
		//=========================================================================
		private void ValidatePECInterval(double dblValue, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECBAxisDataPoint
		//
		// Purpose:		To determine the volidity of the PEC B-axis data point
		//=========================================================================
		private void ValidatePECBAxisDataPoint(double dblValue, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECBAxisInterval
		//
		// Purpose:		To determine the volidity of the PEC B-axis interval
		//=========================================================================
		private void ValidatePECBAxisInterval(double dblValue, string strSource, int intErrorCode)
		{
			// not used
		}
		//=========================================================================
		// Function:	ValidatePECBAxisStartingPoint
		//
		// Purpose:		To determine the volidity of the PEC B-axis starting point
		//=========================================================================
		private void ValidatePECBAxisStartingPoint(double dblValue, string strSource, int intErrorCode)
		{
			// not used
		}
	}
}
