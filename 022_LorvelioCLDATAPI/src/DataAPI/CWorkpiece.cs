/*
 * Provides P200 workpiece data. It stores a data unit, reads workpiece counters A to D from the
 * controller through ReadData, and picks the maximum number of zero offsets from the machine's
 * spec codes. The constructor sets the zero offset and counter limits, and disposes the object if
 * that setup throws. SetDataUnit and GetMaxZeroOffset hold MonitorObject until their finally
 * blocks have logged. GetWorkpieceCounter validates its argument before handing the read to
 * ReadData.
 */
using System;
using System.Threading;

using Lorvelio.CLDATAPI.Enumerations;
using Lorvelio.CLExchangeIF;
using Lorvelio.ApiLog2;
using LoggingLevelEnum = Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum;
using Lorvelio.FlexNet;


namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// This class provides services to get workpiece information of P200 controller.
    /// </summary>
    public class CWorkpiece : CBase
    {
        #region Private data members

        private int m_intMaxZeroOffset;
        private double m_dblMaxZeroOffsetValue;
        private double m_dblMinZeroOffsetValue;
        private int m_intMaxWorkpieceCounterValue;
        private int m_intMinWorkpieceCounterValue;

        #endregion

        #region Constructor and Destructors

        /// <summary>
        /// This is a constructor of CWorkpiece.
        /// </summary>
        public CWorkpiece():base("033","CWorkpiece")
        {
            bool disposeObj=true;

            try
            {
                // Zero offsets are bounded to ±99999.999, and the workpiece counter to the range 0
                // through 99999999.
                m_dblMaxZeroOffsetValue = 99999.999;
                m_dblMinZeroOffsetValue = -99999.999;

                m_intMaxWorkpieceCounterValue = 99999999;
                m_intMinWorkpieceCounterValue = 0;

                disposeObj=false;

            }
            finally
            {
                if (disposeObj)
                {
                    Dispose(true); //call our own dipsose function to release COM.
                }
            }
        } //End of constructor CWorkpiece
        #endregion

        #region Public methods
        /// <summary>
        /// This function is used to set data unit.
        /// </summary>
        /// <param name="enDataUnit">metric or imeperial</param>
        public void SetDataUnit(DataUnitEnum enDataUnit)
        {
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

                // Only Unit_mm (0) and Unit_Inch (1, also reached through unitInch) are stored.
                // strMessage is still empty at this point, so ThrowNE and LogMessage receive an
                // empty message and only strSource describes the call.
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
                LogMessage(strMethod,strSource,strMessage,LoggingLevelEnum.logSet,blnExcep);
                Monitor.Exit(MonitorObject);
            }
        }//End of SetDataUnit
        #endregion
	
        /// <summary>
        /// Count of workpiece counter A, B, C or D.
        /// </summary>
        public int GetWorkpieceCounter(WorkpieceCounterEnum enCounter)
        {
            string strParameters = String.Format("(enCounter {0}) - ", enCounter);
            // The check treats CounterA to CounterD as a contiguous range of the enum. A value
            // cast from outside it is reported through ThrowNE before any controller call is made.
            if (enCounter < WorkpieceCounterEnum.CounterA || enCounter > WorkpieceCounterEnum.CounterD)
            {
                ThrowNE("GetWorkpieceCounter" + strParameters, "Invalid workpiece counter");
            }
            // The counter's enum value is passed directly as the index for data kind 3040, and
            // GetInt fills the int supplied by ReadData.
            return ReadData<int>("GetWorkpieceCounter", strParameters, (ref int n) => m_objApi.GetInt(3040, (short)enCounter, 0, ref n, m_nSubSystem));
        }

        #region Workpiece Zero Point Offset Command

        /// <summary>
        /// This method returns maximum zero offset count
        /// </summary>
        public int GetMaxZeroOffset()
        {
            bool blnTrue=true;
            Monitor.Enter(MonitorObject);
            string strSource,strMessage,strMethod;
            int intMaxZeroOffset=0;
            CSpec objSpec;
            bool blnExcep=false; 

            strMethod=strSource=strMessage=String.Empty;
            strMethod = "GetMaxZeroOffset";
            try
            {
                strSource+="(";
                strSource+=")";
                strSource+=" - ";
                strSource+=string.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum),m_intCurrentSubSystem ));

                strMessage+=string.Format("{0}","get max workpiece zero offset value");
                objSpec = new CSpec();
                // Specs are tested in priority order. The benchmark spec bit selects
                // MAX_ZERO_OFFSET_VALUE3. Otherwise the MAC_MAN_OPT system spec selects VALUE2,
                // and otherwise ORDINARY_WORK_OFFSET selects VALUE1. With none set, the result is
                // 0. A new CSpec is created on each call.
                if(objSpec.GetBSpecCode(Constants.BENCHMARK_SPEC,Constants.MAX_ZERO_OFFSET_IDX)==blnTrue)
                {
                    intMaxZeroOffset=Constants.MAX_ZERO_OFFSET_VALUE3;
                }
                else if(objSpec.GetSpecCode(Constants.CTL_SPEC_SYS,Constants.MAC_MAN_OPT)==blnTrue)
                {
                    intMaxZeroOffset=Constants.MAX_ZERO_OFFSET_VALUE2;    
                }
                else if(objSpec.GetSpecCode(Constants.CTL_SPEC_SYS,Constants.ORDINARY_WORK_OFFSET)==blnTrue)
                {
                    intMaxZeroOffset=Constants.MAX_ZERO_OFFSET_VALUE1;    
                }
                // Returning from inside try still runs the finally, which logs the chosen count
                // and releases the lock before the value reaches the caller.
                return intMaxZeroOffset;
            }
            catch(Exception objExcep)
            {
                blnExcep=true;
                AllExceptionHandler(strMethod,strSource,objExcep);
            }
            finally
            {
                strMessage+=String.Format(" Return {0},", intMaxZeroOffset.ToString());
                LogMessage(strMethod,strSource,strMessage,LoggingLevelEnum.logGet,blnExcep);
                Monitor.Exit(MonitorObject);
            }
            // Reached only when AllExceptionHandler returns after an exception, so a failed lookup
            // yields 0.
            return 0;
        }//End of GetMaxZeroOffset
        #endregion
    } //End of CWorkpiece

}
