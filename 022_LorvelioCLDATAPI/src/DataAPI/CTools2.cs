/*
 * Provides a P200 tool data object with three jobs: it refuses construction when the multi-base
 * tool spec is set on a P200 control, it stores a metric or inch data unit, and it turns a
 * multi-edge angle tool holder and edge into one tool number. Each operation builds a source
 * string for the log and does its work inside try. Unexpected exceptions go to
 * AllExceptionHandler, and the finally block writes the log entry. SetDataUnit and GetTool hold
 * MonitorObject from entry until their finally blocks, so calls that share that lock run one at a
 * time.
 */
using System;
using System.Reflection;
using System.Threading;

using Lorvelio.CLDATAPI.Enumerations;
using Lorvelio.ApiLog2;
using LoggingLevelEnum = Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum;
using Lorvelio.FlexNet;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// This class provides data API services for CTool2 class of P200 controller.
    /// </summary>
    internal class CTools2 : CBase
    {
        #region Private data members

        private int m_intMaxToolPot;

        #endregion

        #region Constructor and Destructors

        /// <summary>
        /// This is a constructor of CTools2
        /// </summary>
        public CTools2():base("037","CTools2")
        {
            string strSource;
            string strMessage;
            string strMethod;
            string strErrorCode;
            Exception objExp=null;
            // Starts true and is cleared only after the inner try finishes. If any exception
            // leaves the inner block, including one raised by AllExceptionHandler or LogMessage,
            // the outer finally releases COM resources through Dispose(true) before the exception
            // reaches the caller.
            bool disposeObj = true;

            try
            {
                strMessage = strSource= strMethod= String.Empty;

                strMethod = System.Reflection.MethodBase.GetCurrentMethod().ToString();
                try
                {
                    strSource += "()";
                    strSource += " - ";

                    // Formats the integer value of SubSystemEnum.CurrentSubSystem itself, not the
                    // m_intCurrentSubSystem field that the methods below log.
                    strMessage += String.Format("create CTools2 for sub system {0}", (int)SubSystemEnum.CurrentSubSystem);

                    // A P200 control with the multi-base tool spec set is refused. ThrowAE is
                    // given the error code ERR_MULTI_POINT_TOOL_BASED and the message built above,
                    // and the catch below hands the exception to AllExceptionHandler.
                    if(m_blnMultiBaseToolSpec==true && GetControlType()==ControlTypeEnum.P200)
                    {
                        strErrorCode = String.Format("{0}", Constants.ERR_MULTI_POINT_TOOL_BASED);
                        ThrowAE(strMessage,strErrorCode);
                    }
                }
                catch(Exception objExcep)
                {
                    objExp=objExcep;
                    AllExceptionHandler(strMethod,strSource,objExp);
                }
                finally
                {
                    LogMessage(strMethod,strSource,LoggingLevelEnum.logAll);
                }
                disposeObj=false;
            }
            finally
            {
                if (disposeObj)
                {
                    Dispose(true); //call our own dipsose function to release COM.
                }
            }
        } //End of constructor CTools2
        #endregion

        #region Public methods
        /// <summary>
        /// This function is used to set data unit.
        /// </summary>
        /// <param name="enDataUnit">metric or imeperial</param>
        public void SetDataUnit(DataUnitEnum enDataUnit)
        {
            // The lock is taken before the try, so the Monitor.Exit in finally only runs after a
            // successful Enter. The lock is held through logging.
            Monitor.Enter(MonitorObject);
            string strSource,strMessage,strMethod;
            bool blnExcep=false;

            strMethod=strSource=strMessage=String.Empty;
            strMethod = "SetDataUnit";
            try
            {
                strSource += "(";
                strSource += String.Format("enDataUnit {0}",Enum.GetName(typeof(DataUnitEnum),enDataUnit));
                strSource += ")";
                strSource += " - ";
                strSource += String.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum),m_intCurrentSubSystem ));

                strMessage += String.Format("set data unit value = {0}",Enum.GetName(typeof(DataUnitEnum),enDataUnit));

                // Only the two defined units are stored, as 0 or 1, and unitInch is an alias of
                // Unit_Inch, so it lands in the second case. Any other value cast to DataUnitEnum,
                // such as 5, reaches default and is reported through ThrowNE, and m_intDataUnit
                // keeps its previous value.
                switch(enDataUnit)
                {
                    case DataUnitEnum.Unit_mm:
                        m_intDataUnit = (int) enDataUnit;
                        break;
                    case DataUnitEnum.Unit_Inch:
                        m_intDataUnit = (int) enDataUnit;
                        break;
                    default:
                        string strErrorCode = String.Format("{0}","Invalid data unit");
                        ThrowNE(strMessage,strErrorCode);
                        break;
                }
            }
            catch(Exception objExcep)
            {
                blnExcep=true;
                AllExceptionHandler(strMethod,strSource,objExcep);
            }
            finally
            {
                // blnExcep tells LogMessage whether the set failed, and the lock is released only
                // after the log entry is written.
                LogMessage(strMethod,strSource,strMessage,LoggingLevelEnum.logSet,blnExcep);
                Monitor.Exit(MonitorObject);
            }
        }
        #endregion
	
        #region Private methods

        /// <summary>
        /// GetTools is used to get tool index.
        /// </summary>
        /// <param name="enToolHolder">The type of tool holder</param>
        /// <param name="enMultiEdgesTool">The type of angle tool</param>
        /// <param name="intEdgeNo">tool edge number</param>
        /// <param name="strSource">Calling procedure for logging the error</param>
        /// <param name="intErrorCode">Error code</param>
        private int GetTool(MultiEdgesAngleToolHolderEnum enToolHolder, MultiEdgesAngleToolEnum enMultiEdgesTool,int intEdgeNo,string strSource,int intErrorCode)
        {
            Monitor.Enter(MonitorObject);
            string strMessage;
            int intMaxToolEdgeNo;
            string strMethod; 
            bool blnExcep=false;
            strMethod="GetTool";
            strMessage=String.Empty;
            string strReturnMessage=String.Empty;
            int intGetTool=0;
            try
            {
                int intToolHolder=(int)(enToolHolder);
                intMaxToolEdgeNo = (int)enMultiEdgesTool;
                strMessage+="(";
                strMessage+=string.Format("enToolHolder {0}",Enum.GetName(typeof(MultiEdgesAngleToolHolderEnum),(int)enToolHolder));
                strMessage+=", ";
                strMessage+=string.Format("enMultiEdgesTool {0}",Enum.GetName(typeof(MultiEdgesAngleToolEnum),(int)enMultiEdgesTool));
                strMessage+=", ";
                strMessage+=string.Format("intEdgeNo {0}",intEdgeNo);
                strMessage+=", ";
                strMessage+=string.Format("strSource {0}",strSource);
                strMessage+=")";
                strMessage+=string.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum),m_intCurrentSubSystem ));
                
                // Each edge-count type sets the edges per holder and accepts edge numbers from 1
                // to that count. An enum value outside the three defined ones is rejected. The
                // edge number is checked before the holder.
                if(enMultiEdgesTool==MultiEdgesAngleToolEnum.AngleToolWith_12Edges)
                {
                    intMaxToolEdgeNo=12;
                    if(intEdgeNo > 12 || intEdgeNo < 1 )
                    {
                        string strErrorCode=String.Format("{0} {1}","Invalid tool edge number ",intEdgeNo);
                        ThrowNE(strSource,strErrorCode);
                    }
                }
                else if(enMultiEdgesTool==MultiEdgesAngleToolEnum.AngleToolWith_8Edges)
                {
                    intMaxToolEdgeNo=8;
                    if(intEdgeNo > 8 || intEdgeNo < 1 )
                    {
                        string strErrorCode=String.Format("{0} {1}","Invalid tool edge number ",intEdgeNo);
                        ThrowNE(strSource,strErrorCode);
                    }
                }
                else if(enMultiEdgesTool==MultiEdgesAngleToolEnum.AngleToolWith_4Edges)
                {
                    intMaxToolEdgeNo=4;
                    if(intEdgeNo > 4 || intEdgeNo < 1 )
                    {
                        string strErrorCode=String.Format("{0} {1}", "Invalid tool edge number ",intEdgeNo);
                        ThrowNE(strSource,strErrorCode);
                    }
                }
                else
                {
                    string strErrorCode=String.Format("{0} {1}", "Invalid Multi-Edgge angle tool index",(int)enMultiEdgesTool);
                    ThrowNE(strSource,strErrorCode);
                }
                               
                // Holders 0 to 9 are Holder201 to Holder210. The tool number is edge + edges per
                // holder × holder + 199. For example, Holder203 (2) with an 8-edge tool and edge 3
                // gives 3 + 16 + 199 = 218. Holder201 with edge 1 gives 200, and Holder210 with 12
                // edges and edge 12 gives 12 + 108 + 199 = 319.
                if(intToolHolder >= 0 && intToolHolder<=9)
                {
                    intGetTool =intEdgeNo+(intMaxToolEdgeNo*intToolHolder)+ 199;    
                }
                else
                {
                    string strErrorCode=String.Format("{0} {1}","Invalid Multi-Edgge angle tool holder " ,intMaxToolEdgeNo);
                    ThrowNE(strSource,strErrorCode);
                }
            }
            catch(NotSupportedException)
            {
                // NotSupportedException and ApplicationException go to the caller unchanged, while
                // the finally still logs and releases the lock. Any other exception goes to
                // AllExceptionHandler, and if that handler returns, the method returns 0.
                throw;
            }
            catch(ApplicationException)
            {
                throw;
            }
            catch(Exception objExcep)
            {
                blnExcep=true;
                AllExceptionHandler(strMethod,strMessage,objExcep);
            }
            finally
            {
                // Logged even on failure, so a rejected request is recorded as Return 0.
                strReturnMessage+=string.Format("Return {0} - ", intGetTool);
                LogMessage(strMethod,strMessage,strReturnMessage,LoggingLevelEnum.logGet,blnExcep);
                Monitor.Exit(MonitorObject);
            }
        return intGetTool;
        }//End of GetTool
        #endregion
    }//End of CTools2
}
