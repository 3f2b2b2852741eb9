/*
 * Reads P200 common variables through m_objApi and reports how many common variables the object
 * allows. GetCommonVariableValue goes through the ReadData helper, while GetCommonVariableCount
 * takes the lock, logs and uses the exception handler itself.
 */
using System;
using System.Threading;

using Lorvelio.CLDATAPI.Enumerations;
using Lorvelio.ApiLog2;
using LoggingLevelEnum = Lorvelio.CLDATAPI.Enumerations.LoggingLevelEnum;
using Lorvelio.FlexNet;
using Lorvelio.CLExchangeIF;


namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// This class provides data API services for CVariables class of P200 controller.
    /// </summary>
    public class CVariables : CBase
    {
        #region Private data members

        private int m_intMaxComVars;
        private double m_dblMaxCommonVariableData;
        private double m_dblMinCommonVariableData;

        #endregion

        public CVariables()
            : base("032", "CVariables")
        {
        }

        #region Public methods

        /// <summary>
        /// Value of common variable intIndex, counted from 1.
        /// </summary>
        public double GetCommonVariableValue(int intIndex)
        {
            // Indices count from 1 but the API index is zero-based, so intIndex 1 reads element 0
            // of data kind 4001. GetFloat fills d inside the lambda. The cast to short is not
            // range-checked here, so intIndex 0 is passed as -1.
            return ReadData<double>("GetCommonVariableValue", String.Format("(intIndex {0}) - ", intIndex),
                (ref double d) => m_objApi.GetFloat(4001, (short)(intIndex - 1), 0, ref d, m_nSubSystem));
        }

        /// <summary>
        /// This function is used to get common variable count.
        /// </summary>
        /// <returns>max number of cammon variable</returns>
        public int GetCommonVariableCount()
        {
            Monitor.Enter(MonitorObject);
            string strSource,strMessage,strMethod;
            bool blnExcep=false;

            strMethod=strSource=strMessage=String.Empty;
            strMethod = "GetCommonVariableCount";
            int intGetCommonVariableCount=0;
            try
            {
                strSource += "(";
                strSource += ")";
                strSource += " - ";
                strSource += String.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum),m_intCurrentSubSystem ));
                // Returns m_intMaxComVars as stored, without a controller call. If
                // AllExceptionHandler handles a failure, the result stays 0.
                intGetCommonVariableCount = m_intMaxComVars;
            }
            catch(Exception objExcep)
            {
                blnExcep=true;
                AllExceptionHandler(strMethod,strSource,objExcep);
            }
            finally
            {
                strMessage+=String.Format(" Return {0},", m_intMaxComVars.ToString());
                LogMessage(strMethod,strSource,strMessage,LoggingLevelEnum.logGet,blnExcep);
                Monitor.Exit(MonitorObject);
            }
        return intGetCommonVariableCount;
        }//End of GetCommonVariableCount
        #endregion

    } //End of CVariables
}
