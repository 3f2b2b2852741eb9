using System;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// Tailstock subsystem wrapper with code "029". Its limits are fixed in the constructor.
    /// </summary>
    public class CTailStock : CBase
    {
        private double m_dblMaxTailstockBarrier; // Tailstock barrier - maximum value
        private double m_dblMinTailstockBarrier; // Tailstock barrier - minimum value
        private double m_dblMaxTailstockZeroOffset;  // Tailstock zero offset - maximum value
        private double m_dblMinTailstockZeroOffset;  // Tailstock zero offset - minimum value

        #region " Initialization/Termination "

        public CTailStock()
            : base("029", "CTailStock")
        {
            // Tailstock barrier settings
            this.m_dblMaxTailstockBarrier = 9999.999;
            // The barrier range has a floor of zero, from 0 to 9999.999.
            this.m_dblMinTailstockBarrier = 0;

            // Tailstock zero offset settings
            this.m_dblMaxTailstockZeroOffset = 9999.999;
            // Unlike the chuck zero offset, the tailstock zero offset allows ±9999.999 rather than
            // ±999.999.
            this.m_dblMinTailstockZeroOffset = -9999.999;
        }

        #endregion

        #region " Public Methods for received data from NC embodiment "

        /// <summary>
        /// Set the data unit for the current instance
        /// </summary>
        /// <param name="enDataUnit">The Data Unit to use for communcating with DNCAPI</param>
        /// <returns>None</returns>
        /// <remarks>
        /// This overloded method is used to set the data unit of all methods under CTailStock class
        /// 
        /// Exceptions:        
        ///     INCD              - If program is unable to get valid data unit value
        ///     other exceptions  - General Exception
        /// </remarks>
        public void SetDataUnit(Enumerations.DataUnitEnum enDataUnit)
        {
            // The lock is entered before the try block, and only the finally block below releases
            // it.
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = "";      // String containing trace log parameters sent as is
            String strDetails = "";         // String containing trace log on entry and exit
            string strSource = "SetDataUnit";
            bool blnExceptionError = false;

            try
            {
                // On Entry parameters
                strDetails += "(";
                strDetails += String.Format("enDataUnit {0}", Enum.GetName(typeof(Enumerations.DataUnitEnum), (int)enDataUnit));
                strDetails += ") - ";
                strDetails += String.Format("Subsystem {0} - ", Enum.GetName(typeof(Enumerations.SubSystemEnum), this.m_intCurrentSubSystem));

                strParameters += String.Format("set data unit value = {0}",
                    Enum.GetName(typeof(Enumerations.DataUnitEnum), (int)enDataUnit));

                // Validate the Data unit
                switch (enDataUnit)
                {
                    case Enumerations.DataUnitEnum.Unit_mm:
                        // 0 means millimetres and 1 means inches, the same as CChuck and CSpindle.
                        this.m_intDataUnit = 0;
                        break;

                    case Enumerations.DataUnitEnum.Unit_Inch:
                        this.m_intDataUnit = 1;
                        break;

                    default:
                        String err = String.Format("{0}", "Invalid Data Unit");
                        // Throws. The catch block below logs and rethrows, and m_intDataUnit stays
                        // unchanged.
                        ThrowNE(strParameters, err);
                        break;
                }
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                AllExceptionHandler(strSource, strDetails, e); // Logs and Rethrows the exception
            }
            finally
            {
                // Log the details
                LogMessage(strSource, strDetails, strParameters, Enumerations.LoggingLevelEnum.logSet, blnExceptionError);

                System.Threading.Monitor.Exit(this.MonitorObject);
            }
        }//SetDataUnit()
        #endregion

        #region " Validation methods "

        /// <summary>
        /// Validate the tailstock barrier value
        /// </summary>
        /// <param name="dblValue">Given tailstock barrier value</param>
        /// <param name="strSource">Name of the method where the actual validation data is inputted</param>
        /// <param name="intErrorCode">Associated index of the exception message error</param>
        /// <returns>None</returns>
        private void ValidateTailstockBarrier(double dblValue, string strSource, int intErrorCode)
        {
        }

        /// <summary>
        /// Validate the tailstock SET offset value
        /// </summary>
        /// <param name="dblValue">Given tailstock offset value</param>
        /// <param name="strSource">Name of the method where the actual validation data is inputted</param>
        /// <param name="intErrorCode">Associated index of the exception message error</param>
        /// <returns>None</returns>
        private void ValidateTailstockZeroOffset(double dblValue, string strSource, int intErrorCode)
        {
        }
        #endregion
    }
} // End of Lorvelio.CLDATAPI.DataAPI namespace
