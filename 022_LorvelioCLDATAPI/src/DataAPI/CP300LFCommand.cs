/*
 * Carries out the tool-offset commands of the generic command interface against a P300L control
 * through a ToolApi object created once per instance. Each supported offset-index overload runs
 * the same steps. It holds the shared MonitorObject for the whole call and builds a parameter text
 * for logging and error context. It then validates the control type and locks the tool API. Next
 * it maps unit, subsystem and axis to P300L codes, calls the matching ByStr function and checks
 * its return code. The finally block unlocks, logs and releases the monitor. The tool-number
 * overloads refuse with NotSupportedException, and Lock/UnLock expose the API lock directly.
 */
using Lorvelio.CLDATAPI.Enumerations;
using Lorvelio.Interop.P300L.Net4;
using System;
using System.Reflection;
using System.Threading;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// P300L variant of CFCommand; only the offset-index overloads reach the control, while the
    /// tool/edge/cutting-position overloads are rejected.
    /// </summary>
    public class CP300LFCommand : CFCommand
    {
        /// <summary>
        /// Single tool API handle used by every command and by Lock/UnLock; it is assigned only in
        /// the constructor.
        /// </summary>
        private ToolApi m_objP300FCommand;

        public CP300LFCommand()
        {
            // The flag becomes true only after the tool API object is created, so the finally
            // block can tell a failed construction from a successful one.
            Boolean blnIsSuccessful = false;
            try
            {
                m_objP300FCommand = new ToolApiClass();
                blnIsSuccessful = true;
            }
            finally
            {
                if (!blnIsSuccessful)
                {
                    // Runs only when creating ToolApiClass threw; resources are released before
                    // the exception leaves the constructor, since the caller never gets an
                    // instance to dispose.
                    Dispose(true);
                }
            }
        }

        /// <summary>
        /// The tool-number/edge form has no P300L equivalent, so it always throws with the control
        /// type in the message.
        /// </summary>
        public override void SetToolOffset(Int32 intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo,
                                           ToolCuttingPositionEnum enToolCuttingPosition, Double dblValue,
                                           Int32 intDataUnit, Boolean blnMultiEdgesTool)
        {
            throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}",
                                                          GetControlType()));
        }

        /// <summary>
        /// Writes one offset value addressed by offset index, subsystem and axis; Add and Cal below
        /// follow exactly the same steps and differ only in the ToolApi call and the error code.
        /// </summary>
        public override void SetToolOffset(Int32 intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, Double dblValue,
                                           ToolSubSystemEnum enToolSubSystem, Int32 intDataUnit)
        {
            // Taken before the try so that the finally's Monitor.Exit always pairs with it; the
            // lock covers logging, validation and the API call, serialising commands that share
            // MonitorObject.
            Monitor.Enter(MonitorObject);

            // Pre-set to empty so the finally's LogMessage has defined text even if an exception
            // occurs before the message is built.
            string strMessage = string.Empty;
            String[] strParam;
            string strOldMessage = string.Empty;
            Int32 intRet;
            Boolean blnResultFail = false;
            // Holds the signature text of the running method, reused as the log and error label.
            String strMethodName = MethodBase.GetCurrentMethod().ToString();
            try
            {
                strParam = new string[5];
                strParam[0] = intOffsetIndex.ToString();
                // Enum.GetName gives the member name, or null for a value that is not defined,
                // which then formats as empty text.
                strParam[1] = Enum.GetName(typeof (ToolOffsetAxisIndexEnum), enAxisIndex);
                strParam[2] = dblValue.ToString();
                strParam[3] = enToolSubSystem.ToString();
                strParam[4] = intDataUnit.ToString();

                // Builds text like "(intOffsetIndex 3, enAxisIndex X, dblValue 0.5,
                // enToolSubSystem enWear, intDataUnit 1) - " for logs and error messages.
                strMessage += "(";
                strMessage += string.Format("intOffsetIndex {0}", strParam[0]);
                strMessage += ", ";
                strMessage += string.Format("enAxisIndex {0}", strParam[1]);
                strMessage += ", ";
                strMessage += string.Format("dblValue {0}", strParam[2]);
                strMessage += ", ";
                strMessage += string.Format("enToolSubSystem {0}", strParam[3]);
                strMessage += ", ";
                strMessage += string.Format("intDataUnit {0}", strParam[4]);
                strMessage += ") - ";
                // Prefixing the method signature gives the context string passed to every
                // validation and error check below.
                strOldMessage = string.Format("{0}{1}", strMethodName, strMessage);

                // Checked before the API is locked, so an unsuitable control type fails without
                // calling LockApi.
                ValidateControlType((Int32) ControlTypeEnum.enP300L, CPErrorMsg.cpErrP300L_Unsupported_Function, strOldMessage,
                                    ValidateLevelEnum.SameOrHigher);
                
                // The tool API lock must be held around the ByStr call; its return code is checked
                // immediately with the lock-specific error.
                intRet = m_objP300FCommand.LockApi();
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_Lock, strOldMessage);

                Int16 intDataType;
                // Only the exact inch value selects the inch data type; every other intDataUnit,
                // including undefined numbers, falls through to millimetres.
                if (intDataUnit == (int) DataUnitEnum.unitInch)
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_INCH;
                }
                else
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_MM;
                }
                // The value is sent as its ToString text, with subsystem and axis converted to
                // P300L codes by the helper lookups.
                intRet = m_objP300FCommand.SetToolOffsetByStr((Int16) intOffsetIndex,
                                                              GetToolSubSystem(enToolSubSystem), (Int16) 0,
                                                              GetAxisIndex(enAxisIndex), intDataType, dblValue.ToString());
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_SetToolOffset,
                                    strOldMessage);
            }
            catch (Exception e)
            {
                // Marks the call failed so the finally log records the failure, then hands the
                // exception to AllExceptionHandler.
                blnResultFail = true;
                AllExceptionHandler(strMethodName, strMessage, e);
                // Leaves the method, but the finally block still runs first, so unlocking, logging
                // and monitor release happen on every path.
                return;
            }
            finally
            {
                 // Called on every exit, including failures that happen before LockApi ran; its
                 // return code is not checked here.
                 m_objP300FCommand.UnLockApi();
                 LogMessage(strMethodName, strMessage, strOldMessage, LoggingLevelEnum.logSet, blnResultFail);

                // Released last, after unlock and logging, so no other command can start between
                // them.
                Monitor.Exit(MonitorObject);
            }

        }

        /// <summary>
        /// Like the tool-number SetToolOffset, this form is always rejected for P300L.
        /// </summary>
        public override void AddToolOffset(Int32 intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo,
                                           ToolCuttingPositionEnum enToolCuttingPosition, Double dblValue,
                                           Int32 intDataUnit, Boolean blnMultiEdgesTool)
        {
            throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}",
                                                          GetControlType()));
        }

        /// <summary>
        /// Same sequence as the offset-index SetToolOffset, but calls AddToolOffsetByStr and
        /// reports cpErrP300L_AddToolOffset on a bad return code.
        /// </summary>
        public override void AddToolOffset(Int32 intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, Double dblValue,
                                           ToolSubSystemEnum enToolSubSystem, Int32 intDataUnit)
        {
            Monitor.Enter(MonitorObject);

            string strMessage = string.Empty;
            String[] strParam;
            string strOldMessage = string.Empty;
            Int32 intRet;
            Boolean blnResultFail = false;
            String strMethodName = MethodBase.GetCurrentMethod().ToString();
            try
            {
                strParam = new string[5];
                strParam[0] = intOffsetIndex.ToString();
                strParam[1] = Enum.GetName(typeof (ToolOffsetAxisIndexEnum), enAxisIndex);
                strParam[2] = dblValue.ToString();
                strParam[3] = enToolSubSystem.ToString();
                strParam[4] = intDataUnit.ToString();

                strMessage += "(";
                strMessage += string.Format("intOffsetIndex {0}", strParam[0]);
                strMessage += ", ";
                strMessage += string.Format("enAxisIndex {0}", strParam[1]);
                strMessage += ", ";
                strMessage += string.Format("dblValue {0}", strParam[2]);
                strMessage += ", ";
                strMessage += string.Format("enToolSubSystem {0}", strParam[3]);
                strMessage += ", ";
                strMessage += string.Format("intDataUnit {0}", strParam[4]);
                strMessage += ") - ";
                strOldMessage = string.Format("{0}{1}", strMethodName, strMessage);

                ValidateControlType((Int32) ControlTypeEnum.enP300L, CPErrorMsg.cpErrP300L_Unsupported_Function, strOldMessage,
                                    ValidateLevelEnum.SameOrHigher);
                
                intRet = m_objP300FCommand.LockApi();
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_Lock, strOldMessage);

                Int16 intDataType;
                if (intDataUnit == (int) DataUnitEnum.unitInch)
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_INCH;
                }
                else
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_MM;
                }
                intRet = m_objP300FCommand.AddToolOffsetByStr((Int16) intOffsetIndex,
                                                              GetToolSubSystem(enToolSubSystem), (Int16) 0,
                                                              GetAxisIndex(enAxisIndex), intDataType,
                                                              dblValue.ToString());
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_AddToolOffset,
                                    strOldMessage);
            }
            catch (Exception e)
            {
                blnResultFail = true;
                AllExceptionHandler(strMethodName, strMessage, e);
                return;
            }
            finally
            {
                m_objP300FCommand.UnLockApi();
                LogMessage(strMethodName, strMessage, strOldMessage, LoggingLevelEnum.logSet, blnResultFail);

                Monitor.Exit(MonitorObject);
            }

        }

        /// <summary>
        /// Tool-number form of CalToolOffset; it always throws NotSupportedException for this
        /// control.
        /// </summary>
        public override void CalToolOffset(Int32 intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo,
                                           ToolCuttingPositionEnum enToolCuttingPosition, Double dblValue,
                                           Int32 intDataUnit, Boolean blnMultiEdgesTool)
        {
            throw new NotSupportedException(string.Format("Function cannot be supported by control type {0}",
                                                          GetControlType()));
        }

        /// <summary>
        /// Same sequence as the offset-index SetToolOffset, but calls CalToolOffsetByStr and
        /// reports cpErrP300L_CalcToolOffset.
        /// </summary>
        public override void CalToolOffset(Int32 intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, Double dblValue,
                                           ToolSubSystemEnum enToolSubSystem, Int32 intDataUnit)
        {
            Monitor.Enter(MonitorObject);

            string strMessage = string.Empty;
            String[] strParam;
            string strOldMessage = string.Empty;
            Int32 intRet;
            Boolean blnResultFail = false;
            String strMethodName = MethodBase.GetCurrentMethod().ToString();
            try
            {
                strParam = new string[5];
                strParam[0] = intOffsetIndex.ToString();
                strParam[1] = Enum.GetName(typeof (ToolOffsetAxisIndexEnum), enAxisIndex);
                strParam[2] = dblValue.ToString();
                strParam[3] = enToolSubSystem.ToString();
                strParam[4] = intDataUnit.ToString();

                strMessage += "(";
                strMessage += string.Format("intOffsetIndex {0}", strParam[0]);
                strMessage += ", ";
                strMessage += string.Format("enAxisIndex {0}", strParam[1]);
                strMessage += ", ";
                strMessage += string.Format("dblValue {0}", strParam[2]);
                strMessage += ", ";
                strMessage += string.Format("enToolSubSystem {0}", strParam[3]);
                strMessage += ", ";
                strMessage += string.Format("intDataUnit {0}", strParam[4]);
                strMessage += ") - ";
                strOldMessage = string.Format("{0}{1}", strMethodName, strMessage);

                ValidateControlType((Int32) ControlTypeEnum.enP300L, CPErrorMsg.cpErrP300L_Unsupported_Function, strOldMessage,
                                    ValidateLevelEnum.SameOrHigher);
                
                intRet = m_objP300FCommand.LockApi();
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_Lock, strOldMessage);

                Int16 intDataType;
                if (intDataUnit == (int) DataUnitEnum.unitInch)
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_INCH;
                }
                else
                {
                    intDataType = (Int16) P300LDataTypeEnum.Common_DATATYPE_MM;
                }
                intRet = m_objP300FCommand.CalToolOffsetByStr((Int16) intOffsetIndex,
                                                              GetToolSubSystem(enToolSubSystem), (Int16) 0,
                                                              GetAxisIndex(enAxisIndex), intDataType,
                                                              dblValue.ToString());
                CheckErrorCodeP300L(intRet, CPErrorMsg.cpErrP300L_CalcToolOffset,
                                    strOldMessage);
            }
            catch (Exception e)
            {
                blnResultFail = true;
                AllExceptionHandler(strMethodName, strMessage, e);
                return;
            }
            finally
            {
                // As in the other offset methods, unlock, log and monitor release run whether the
                // call succeeded or was caught.
                m_objP300FCommand.UnLockApi();                
                LogMessage(strMethodName, strMessage, strOldMessage, LoggingLevelEnum.logSet, blnResultFail);
                
                Monitor.Exit(MonitorObject);
            }

        }

        /// <summary>
        /// Locks the tool API directly without taking MonitorObject, leaving the caller to pair it
        /// with UnLock.
        /// </summary>
        public override void Lock()
        {
            Int32 intRet = m_objP300FCommand.LockApi();
            // The fixed code 101 and the "LockApi" label are what CheckErrorCodeP300L receives for
            // a bad return value.
            CheckErrorCodeP300L(intRet, 101, "LockApi");
            return;
        }

        /// <summary>
        /// Counterpart of Lock, checked with code 111 and the "UnLockApi" label.
        /// </summary>
        public override void UnLock()
        {
            Int32 intRet = m_objP300FCommand.UnLockApi();
            CheckErrorCodeP300L(intRet, 111, "UnLockApi");
            return;
        }

        //=========================================================
        // function : < GetToolSubSystem >
        // purpose  : < return right value of tool subsystem >
        //=========================================================
        private Int16 GetToolSubSystem(ToolSubSystemEnum enValue)
        {
            // Maps the generic subsystem to a P300L subsystem code; because it runs inside the
            // callers' try, a throw here reaches their catch while the API is locked.
            switch (enValue)
            {
                case ToolSubSystemEnum.enBase:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_P;
                case ToolSubSystemEnum.enGeometry:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_N;
                case ToolSubSystemEnum.enWear:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_L;
                case ToolSubSystemEnum.enMount:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_S;
                case ToolSubSystemEnum.enControl:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_C;
                // Unit-specific variants collapse onto the same codes as their plain forms, for
                // example enWear_Inch and enWear_Metric both give TOOLSUBSYS_L like enWear, so the
                // unit reaches the control only through the data-type argument.
                case ToolSubSystemEnum.enGeometry_Inch:
                case ToolSubSystemEnum.enGeometry_Metric:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_N;
                case ToolSubSystemEnum.enWear_Inch:
                case ToolSubSystemEnum.enWear_Metric:
                    return (Int16) P300LToolSubSystemEnum.Common_TOOLSUBSYS_L;

                // Any other value, including undefined numbers cast to the enum, throws
                // NotSupportedException naming the value.
                default:
                    throw new NotSupportedException(
                        string.Format(
                            "Failed to get Tool SubSystem for sub system {0} - Invalid or not support subsystem",
                            enValue));
            }
        }
    }
}
