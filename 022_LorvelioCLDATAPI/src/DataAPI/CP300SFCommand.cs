/*
 * Implements the tool-offset commands for one control type by forwarding them to a ToolApiClass
 * instance created in the constructor. Each tool-number operation follows one path: it builds a
 * log text of the arguments, checks the control type and range-checks the tool number. It then
 * locks the API, converts edge, cutting position, axis and data unit into short codes, calls the
 * matching ...ByStr method with the value as text, and checks the returned code. Failures go to
 * AllExceptionHandler, and finally always unlocks, logs and releases MonitorObject. The
 * offset-index overloads are refused outright, while Lock and UnLock expose the API lock directly.
 */
namespace Lorvelio.CLDATAPI.DataAPI
{
	using System;
	using System.Reflection;
	using System.Threading;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using Lorvelio.Interop.P300SLP.Net4;
	using Lorvelio.ApiLog2;
	using LoggingLevelEnum = Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum;
	using Lorvelio.CLDATAPI;
	using Lorvelio.CLDATAPI.Enumerations;

	public class CP300SFCommand : CFCommand
	{
		/// <summary>
		/// Each instance holds its own ToolApi object, created in the constructor.
		/// </summary>
		private ToolApi m_objP300FCommand;

		#region Constructors

		public CP300SFCommand()
		{
            // blnDispose becomes true only once ToolApiClass has been created; if creation throws,
            // finally calls base.Dispose(true) before the exception leaves the constructor.
            bool blnDispose = false;

			try
            {
                m_objP300FCommand = new ToolApiClass();
                blnDispose = true;
			}
			finally
			{
                if (blnDispose == false)	//if any error occur when creating this class
                {
                    base.Dispose(true);
                }
			}
		}

		#endregion

		#region Functions

		#region SetToolOffset


		#region SetToolOffset (old)

		#region specific for P300S / L500
		[MethodImpl(MethodImplOptions.Synchronized)]
		public override void SetToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit)
		{
			// The offset-index overload is refused for this control: it throws before taking any
			// lock or writing any log, and names the control type returned by GetControlType.
			throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}", GetControlType().ToString()));
		}
		#endregion

        #endregion

        #region SetToolOffset (new) 

        [MethodImpl(MethodImplOptions.Synchronized)]
        public override void SetToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool)
        {
            string strReturnMessage = "";
            string[] strArguments = null;
            string strFinalMessage = "";
            #region Variable declaration
            short sError = 0;
            short shtDataUnit = 0;
            string strFunctionName = MethodBase.GetCurrentMethod().ToString();
            bool blnLogContext = false;
            Exception objException = null;
            string strCause = "";
            #endregion

            // MonitorObject is entered before try and left only in finally, so this Enter is
            // paired with Exit on every path; the Synchronized attribute additionally locks the
            // instance itself for the whole call.
            Monitor.Enter(MonitorObject);
            try
            {
                #region Log before calling function. Include input arguments
                // The axis is logged by name, which is empty for an undefined value, and edge and
                // cutting position are logged by number. Example: tool 12, X_Axis, edge 2,
                // position 3, value 0.5, unit 1, multi-edge true gives "(intToolNo 12, enAxisIndex
                // X_Axis, intEdgeNo 2, intCuttingPosition 3, dblValue 0.5, intDataUnit 1,
                // blnMultiEdgesTool True) - ".
                strArguments = new string[] { intToolNo.ToString(), Enum.GetName(typeof(ToolOffsetAxisIndexEnum), (int)enAxisIndex), ((int)enEdgeNo).ToString(), ((int)enToolCuttingPosition).ToString(), dblValue.ToString(), intDataUnit.ToString(), blnMultiEdgesTool.ToString()};
                strReturnMessage = "(";
                strReturnMessage += string.Format("intToolNo {0}", strArguments[0]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("enAxisIndex {0}", strArguments[1]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intEdgeNo {0}", strArguments[2]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intCuttingPosition {0}", strArguments[3]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("dblValue {0}", strArguments[4]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intDataUnit {0}", strArguments[5]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("blnMultiEdgesTool {0}", strArguments[6]);
                strReturnMessage += ") - ";
                // strFinalMessage puts the method signature from MethodBase in front and is the
                // context text for every check below; only the unprefixed strReturnMessage goes to
                // the exception handler.
                strFinalMessage = string.Format("{0}{1}", strFunctionName, strReturnMessage);
                #endregion

                // This check runs before the range check and the API lock, so a control-type
                // mismatch never reaches a ToolApi write call.
                ValidateControlType(4, 1000, strFinalMessage, ValidateLevelEnum.SameOrHigher);

                //verify whether tool number is in expected range
                if ((intToolNo >= 1) && (intToolNo <= 9999))
                {
                    // Only tool numbers 1 to 9999 reach this point, which also keeps the later
                    // (short) cast exact; 0 or 10000 goes to ThrowNE instead. The API lock is
                    // taken only on this path, and its code is checked before any write.
                    sError = (short)m_objP300FCommand.LockApi();
                    CheckErrorCodeP300S(sError, 1001, strFinalMessage);
                    // Multi-edge tools send the converted edge, which must be 1 to 12. Single-edge
                    // tools always send edge 0 and ignore enEdgeNo, although it is still logged.
                    if (blnMultiEdgesTool)
                    {
                        // The value reaches ToolApi as the text from double.ToString(), which
                        // follows the current culture's number format, so 0.25 may be sent as
                        // "0.25" or "0,25".
                        string strValue = dblValue.ToString();    // don't convert value data for new design
                        // Same mapping as GetStyleDataUnit, inlined: unit 1 sends 6 and anything
                        // else sends 3.
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // Arguments are converted in the order edge, cutting position, axis, and
                        // the first one out of range throws before SetToolOffsetByStr is called;
                        // the API lock then stays held until finally.
                        sError = (short)m_objP300FCommand.SetToolOffsetByStr((short)intToolNo, GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, strValue);
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                    else
                    {
                        // don't convert value data for new design
                        double dblValue1 = dblValue;
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // This call matches the multi-edge branch except for the fixed edge 0, and
                        // the cutting position is still checked against 1 to 20.
                        sError = (short)m_objP300FCommand.SetToolOffsetByStr((short)intToolNo, (short)0, GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, dblValue1.ToString());
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                }
                else
                {
                    //throw an exception
                    strCause = string.Format("Tool number {0} is out of range.", intToolNo.ToString());
                    // LockApi has not been called on this path, yet finally still runs UnLockApi.
                    ThrowNE(strFinalMessage, strCause);
                }

            }
            catch (Exception ex)
            {
                // Every exception, whether from validation, a conversion, ThrowNE or an error-code
                // check, lands here; blnLogContext is set true only on this path and is then
                // passed to LogMessage.
                objException = ex;
                blnLogContext = true;
                AllExceptionHandler(strFunctionName, strReturnMessage, objException);
            }
            finally
            {
                // UnLockApi runs on every exit and its return code is not checked. LogMessage
                // follows at the logSet level, and Monitor.Exit comes last, so the monitor stays
                // held through unlocking and logging.
                m_objP300FCommand.UnLockApi();

                LogMessage(strFunctionName, strReturnMessage, strFinalMessage, LoggingLevelEnum.logSet, blnLogContext);

                Monitor.Exit(MonitorObject);
            }
        }

        #endregion

        #endregion

		#region AddToolOffset

		#region AddToolOffset (old)

		#region specific for P300S / L500
		[MethodImpl(MethodImplOptions.Synchronized)]
		public override void AddToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit)
		{
			throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}", GetControlType().ToString()));
        }
		#endregion

        #endregion

        #region AddToolOffset (new)

        [MethodImpl(MethodImplOptions.Synchronized)]
        public override void AddToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool)
        {
            string strReturnMessage = "";
            string[] strArguments = null;
            string strFinalMessage = "";
            #region Variable declaration
            short sError = 0;
            short shtDataUnit = 0;
            string strFunctionName = MethodBase.GetCurrentMethod().ToString();
            bool blnLogContext = false;
            Exception objException = null;
            string strCause = "";
            #endregion

            // Follows the same sequence as the tool-number SetToolOffset (logging, validation,
            // range, lock, conversion, call, check), but ends in AddToolOffsetByStr.
            Monitor.Enter(MonitorObject);
            try
            {
                #region Log before calling function. Include input arguments
                strArguments = new string[] { intToolNo.ToString(), Enum.GetName(typeof(ToolOffsetAxisIndexEnum), (int)enAxisIndex), ((int)enEdgeNo).ToString(), ((int)enToolCuttingPosition).ToString(), dblValue.ToString(), intDataUnit.ToString(), blnMultiEdgesTool.ToString()};
                strReturnMessage = "(";
                strReturnMessage += string.Format("intToolNo {0}", strArguments[0]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("enAxisIndex {0}", strArguments[1]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intEdgeNo {0}", strArguments[2]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intCuttingPosition {0}", strArguments[3]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("dblValue {0}", strArguments[4]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intDataUnit {0}", strArguments[5]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("blnMultiEdgesTool {0}", strArguments[6]);
                strReturnMessage += ") - ";
                strFinalMessage = string.Format("{0}{1}", strFunctionName, strReturnMessage);
                #endregion

                // The control-type check comes first here too, so a mismatch leaves without
                // calling LockApi.
                ValidateControlType(4, 1000, strFinalMessage, ValidateLevelEnum.SameOrHigher);

                //verify whether tool number is in expected range
                if ((intToolNo >= 1) && (intToolNo <= 9999))
                {
                    // Reached only for tool numbers 1 to 9999; the lock code is checked before the
                    // add call is attempted.
                    sError = (short)m_objP300FCommand.LockApi();
                    CheckErrorCodeP300S(sError, 1001, strFinalMessage);
                    if (blnMultiEdgesTool)
                    {
                        string strValue = dblValue.ToString();
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // The multi-edge add converts the edge (1 to 12), cutting position (1 to
                        // 20) and axis in that order, and sends the value as culture-formatted
                        // text.
                        sError = (short)m_objP300FCommand.AddToolOffsetByStr((short)intToolNo, GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, strValue);
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                    else
                    {
                        double dblValue1 = dblValue;
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // The single-edge add sends edge 0 whatever enEdgeNo holds.
                        sError = (short)m_objP300FCommand.AddToolOffsetByStr((short)intToolNo, (short)0, GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, dblValue1.ToString());
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                }
                else
                {
                    //throw an exception
                    strCause = string.Format("Tool number {0} is out of range.", intToolNo.ToString());
                    ThrowNE(strFinalMessage, strCause);
                }
            }
            catch (Exception ex)
            {
                objException = ex;
                blnLogContext = true;
                // AllExceptionHandler receives every failure from this method, including
                // out-of-range conversions and non-zero ToolApi codes reported by
                // CheckErrorCodeP300S.
                AllExceptionHandler(strFunctionName, strReturnMessage, objException);
            }
            finally
            {
                // Unlock, logging and monitor release keep the same order as in SetToolOffset, so
                // MonitorObject is held until the log entry is written.
                m_objP300FCommand.UnLockApi();
                LogMessage(strFunctionName, strReturnMessage, strFinalMessage, LoggingLevelEnum.logSet, blnLogContext);

                Monitor.Exit(MonitorObject);
            }
        }

        #endregion

        #endregion

		#region CalToolOffset

		#region CalToolOffset (old)

		#region specific for P300S / L500
		[MethodImpl(MethodImplOptions.Synchronized)]
		public override void CalToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit)
		{
			throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}", GetControlType().ToString()));
		}
        #endregion

        #endregion

        #region CalToolOffset (new)

        [MethodImpl(MethodImplOptions.Synchronized)]
        public override void CalToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool)
        {
            string strReturnMessage = "";
            string[] strArguments = null;
            string strFinalMessage = "";
            #region Variable declaration
            short sError = 0;
            short shtDataUnit = 0;
            string strFunctionName = MethodBase.GetCurrentMethod().ToString();
            bool blnLogContext = false;
            Exception objException = null;
            string strCause = "";
            #endregion

            // Same sequence again, with CalToolOffsetByStr as the final call; only the ToolApi
            // method differs from the set and add versions.
            Monitor.Enter(MonitorObject);
            try
            {
                #region Log before calling function. Include input arguments
                strArguments = new string[] { intToolNo.ToString(), Enum.GetName(typeof(ToolOffsetAxisIndexEnum), (int)enAxisIndex), ((int)enEdgeNo).ToString(), ((int)enToolCuttingPosition).ToString(), dblValue.ToString(), intDataUnit.ToString(), blnMultiEdgesTool.ToString()};
                strReturnMessage = "(";
                strReturnMessage += string.Format("intToolNo {0}", strArguments[0]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("enAxisIndex {0}", strArguments[1]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intEdgeNo {0}", strArguments[2]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intCuttingPosition {0}", strArguments[3]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("dblValue {0}", strArguments[4]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("intDataUnit {0}", strArguments[5]);
                strReturnMessage += ", ";
                strReturnMessage += string.Format("blnMultiEdgesTool {0}", strArguments[6]);
                strReturnMessage += ") - ";
                strFinalMessage = string.Format("{0}{1}", strFunctionName, strReturnMessage);
                #endregion

                // Failing this check skips the range test and LockApi, but finally still unlocks
                // and logs.
                ValidateControlType(4, 1000, strFinalMessage, ValidateLevelEnum.SameOrHigher);

                //verify whether tool number is in expected range
                if ((intToolNo >= 1) && (intToolNo <= 9999))
                {
                    // Tool numbers outside 1 to 9999 never get here; the lock result is checked
                    // under the same context text as the write.
                    sError = (short)m_objP300FCommand.LockApi();
                    CheckErrorCodeP300S(sError, 1001, strFinalMessage);
                    if (blnMultiEdgesTool)
                    {
                        string strValue = dblValue.ToString();
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // The multi-edge calculation passes the validated edge; a value such as
                        // 0.5 is sent as its ToString() text, not as a number.
                        sError = (short)m_objP300FCommand.CalToolOffsetByStr((short)intToolNo, GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, strValue);
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                    else
                    {
                        double dblValue1 = dblValue;
                        if (intDataUnit == 1)
                        {
                            shtDataUnit = 6;
                        }
                        else
                        {
                            shtDataUnit = 3;
                        }
                        // The single-edge calculation fixes edge 0, while cutting position and
                        // axis are still validated.
                        sError = (short)m_objP300FCommand.CalToolOffsetByStr((short)intToolNo, (short)0, GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), shtDataUnit, dblValue1.ToString());
                        CheckErrorCodeP300S(sError, 1002, strFinalMessage);
                    }
                }
                else
                {
                    //throw an exception
                    strCause = string.Format("Tool number {0} is out of range.", intToolNo.ToString());
                    ThrowNE(strFinalMessage, strCause);
                }
            }
            catch (Exception ex)
            {
                objException = ex;
                blnLogContext = true;
                // Any exception from the try block ends here, so this method's own log entry is
                // written with blnLogContext set to true.
                AllExceptionHandler(strFunctionName, strReturnMessage, objException);
            }
            finally
            {
                // UnLockApi is called even when the failure came before LockApi, and its result is
                // ignored.
                m_objP300FCommand.UnLockApi();
                LogMessage(strFunctionName, strReturnMessage, strFinalMessage, LoggingLevelEnum.logSet, blnLogContext);

                Monitor.Exit(MonitorObject);
            }
        }

		#endregion

        #endregion

		#region Lock 2725

        /// <summary>
        /// Locks the tool API
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
		public override void Lock()
		{
			// Takes only the instance lock from Synchronized, not MonitorObject, and writes no
			// log. A failing LockApi code goes to CheckErrorCodeP300S with the plain name
			// "LockApi" as context.
			string strFunctionName = "LockApi";
            int intError;
            intError = m_objP300FCommand.LockApi();
			CheckErrorCodeP300S(intError, 101, strFunctionName);
		}

		#endregion

		#region UnLock 2730

        /// <summary>
        /// Unlocks the tool API
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
		public override void UnLock()
		{
            // Mirrors Lock: there is no MonitorObject and no logging, and a failing UnLockApi code
            // is checked with "UnLockApi" as context.
            string strFunctionName = "UnLockApi";
            int intError;
            intError = m_objP300FCommand.UnLockApi();
			CheckErrorCodeP300S(intError, 111, strFunctionName);
		}

		#endregion

		#region Internal private sub functions

        /// <summary>
        /// This private sub function will get the tool edge of P300S using ToolEdgeEnum enEdgeIndex.
        /// </summary>
        /// <param name="enEdgeIndex">The ToolEdgeEnum edge index.</param>
        /// <returns>A short type integer value of tool edge of P300S.</returns>
        private short GetToolEdge(ToolEdgeEnum enEdgeIndex)
        {
            // Casts the enum straight to its number, so an edge whose value is 3 is sent as 3;
            // anything outside 1 to 12, including 0 or an undefined value cast into the enum,
            // throws NotSupportedException.
            short shtToolEdge = (short)enEdgeIndex;

            // verify whether tool edge is in range
            if ((shtToolEdge < 1) || (shtToolEdge > 12))
            {
                string strEnEdgeIndex = shtToolEdge.ToString();
                throw new NotSupportedException(string.Format("Invalid tool edge number {0}", strEnEdgeIndex));
            }
            return shtToolEdge;
        }

        /// <summary>
        /// This private sub function will get the tool cutting position of P300S using ToolCuttingPositionEnum enToolCuttingPosition.
        /// </summary>
        /// <param name="enToolCuttingPosition">The ToolCuttingPositionEnum tool cutting position.</param>
        /// <returns>A short type integer value of tool cutting position of P300S.</returns>
        private short GetToolCuttingPosition(ToolCuttingPositionEnum enToolCuttingPosition)
        {
            // Follows the same rule as GetToolEdge with the range 1 to 20: position 20 passes as
            // 20, and 21 throws with the number in the message.
            short shtCuttingPosition = (short)enToolCuttingPosition;

            // verify whether tool cutting position is in range
            if ((shtCuttingPosition < 1) || (shtCuttingPosition > 20))
            {
                string strShtCuttingPosition = shtCuttingPosition.ToString();
                throw new NotSupportedException(string.Format("Invalid tool cutting position number {0}", strShtCuttingPosition));
            }
            return shtCuttingPosition;
        }

        #endregion

		#endregion

	}
}
