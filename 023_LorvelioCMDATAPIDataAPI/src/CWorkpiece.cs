/*
 * Adds workpiece services to the shared CBase wrapper: the constructor sets value limits, and the
 * public calls read or set data. SetDataUnit holds MonitorObject for its whole run. It validates
 * the unit, records it as 0 or 1, routes exceptions to AllExceptionHandler, and logs the call in
 * its finally block. GetWorkpieceCounter hands GetData a lambda that reads one counter through
 * m_objApi and checks the returned code.
 */
using System;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
    public partial class CWorkpiece : CBase
    {
        #region Private Fields

        private int m_intMaxZeroOffset;
        private int m_intMinZeroOffset;
        private double m_dblMaxZeroOffsetValue;
        private double m_dblMinZeroOffsetValue;
        private int m_intMaxWorkpieceCounterValue;

        #endregion

        #region Constructor

        public CWorkpiece()
            : base("024", "CWorkpiece")
        {
            // Stays false if any step below throws, so the finally block disposes the base before
            // the exception leaves the constructor.
            bool blnSucceeded = false;
            try
            {
                m_dblMaxZeroOffsetValue = 99999.999;
                m_dblMinZeroOffsetValue = -99999.999;
                m_intMaxWorkpieceCounterValue = 99999999;

                // The lower bound is fixed at 1, while the upper bound is read from
                // GetMaxZeroOffset.
                m_intMaxZeroOffset = GetMaxZeroOffset();
                m_intMinZeroOffset = 1;

                blnSucceeded = true;
            }
            finally
            {
                if (!blnSucceeded)
                {
                    base.Dispose(true);
                }
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Set Data Unit between Mm and Inch.
        /// </summary>
        /// <param name="enDataUnit">Unit data</param>
        public void SetDataUnit(DataUnitEnum enDataUnit)
        {
            // The lock is released in the finally block only after LogMessage runs, so the log
            // entry is written under the same lock.
            System.Threading.Monitor.Enter(MonitorObject);

            string strMethodName = "";
            string strParam = strMethodName;
            string strFullMethodName = strMethodName;
            bool blnException = false;

            strMethodName = "SetDataUnit";
            try
            {
                // strParam starts empty, so for Unit_mm strFullMethodName becomes
                // "SetDataUnit(enDataUnit Unit_mm)".
                strParam = strParam + "(";
                strParam = strParam + String.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));
                strParam = strParam + ")";
                strFullMethodName = String.Format("{0}{1}", strMethodName, strParam);

                // Check data is valid.
                switch (enDataUnit)
                {
                    case DataUnitEnum.Unit_mm:
                    case DataUnitEnum.Unit_Inch:
                        break;
                    // Values other than 0 and 1 land here, and Enum.GetName gives null for them,
                    // so the logged parameter reads "enDataUnit ".
                    default:    //Indicate invalid data unit
                        string strErrMsg = String.Format("{0}", "Invalid Data Unit");
                        ThrowNE(strFullMethodName, strErrMsg);
                        break;
                }

                // The stored code matches the enum value: 0 for mm and 1 for inch.
                if (enDataUnit == DataUnitEnum.Unit_mm)
                {
                    //Mm unit
                    m_intDataUnit = 0;
                }
                else
                {
                    //Inch unit
                    m_intDataUnit = 1;
                }
            }
            catch (Exception ex)
            {
                // This flag lets LogMessage record the call as failed.
                blnException = true;
                this.AllExceptionHandler(strMethodName, strParam, ex);
            }
            finally
            {
                LogMessage(strMethodName, strParam, strFullMethodName, LoggingLevelEnum.logSet, blnException);
                System.Threading.Monitor.Exit(MonitorObject);
            }
        }

        #endregion

        public int GetWorkpieceCounter(WorkpieceCounterEnum enCounter)
        {
            return GetData("GetWorkpieceCounter", string.Format("(enCounter {0}) - ", enCounter), strMessage =>
            {
                int intValue = 0;
                // The counter becomes a short index from 0 to 3, and the value is returned only
                // after CheckErrorCode has examined the result code.
                CheckErrorCode(m_objApi.GetInt(3201, (short)enCounter, 0, ref intValue, m_nSubSystem), strMessage);
                return intValue;
            });
        }
    }
}
