using System;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// Chuck subsystem wrapper. The limits below are set once in the constructor and nothing shown
    /// changes them afterwards.
    /// </summary>
    public class CChuck : CBase
    {
        private double m_dblMaxChuckBarrier;     // Chuck barrier - maximum value
        private double m_dblMinChuckBarrier;     // Chuck barrier - minimum value
        private double m_dblMaxChuckBarrierPosition;     // Chuck barrier position - maximum value
        private double m_dblMinChuckBarrierPosition;     // Chuch barrier position - minimum value
        private double m_dblMaxChuckZeroOffset;      // Chuck zero offset - maximum value
        private double m_dblMinChuckZeroOffset;      // Chuck zero offset - minimum value

        #region " Initialization/Termination "

        /// <summary>
        /// The "016" code and the "CChuck" name go to CBase, which keeps them for this subsystem.
        /// </summary>
        public CChuck()
            : base("016", "CChuck")
        {
            // Chuck barrier settings
            this.m_dblMaxChuckBarrier = 9999.999;
            // The barrier range has a floor of zero, so a negative barrier value falls outside it.
            // The barrier position range is symmetric around zero.
            this.m_dblMinChuckBarrier = 0;

            // Chuck barrier position settings
            this.m_dblMaxChuckBarrierPosition = 9999.999;
            // A barrier position can be negative, with the range running from -9999.999 to
            // 9999.999.
            this.m_dblMinChuckBarrierPosition = -9999.999;

            // Chuck zero set offset settings
            this.m_dblMaxChuckZeroOffset = 999.999;
            // The zero offset range is ten times narrower than the barrier ranges, from -999.999
            // to 999.999.
            this.m_dblMinChuckZeroOffset = -999.999;
        }

        #endregion

        #region " Public methods for received data from NC embodiment "

        /// <summary>
        /// Set the data unit for the current instance
        /// </summary>
        /// <param name="enDataUnit">The Data Unit to use for the opened file</param>
        /// <returns>None</returns>
        /// <remarks>
        /// This overloded method is used to set the data unit of all methods under CChuck class
        /// 
        /// Exceptions:        
        ///     INCD              - If program is unable to get valid data unit value
        ///     other exceptions  - General Exception
        /// </remarks>
        public void SetDataUnit(Enumerations.DataUnitEnum enDataUnit)
        {
            // The lock is taken before the try block, so the finally block always runs while the
            // lock is held and always releases it. Every exit path, including a rethrow, goes
            // through that finally block.
            System.Threading.Monitor.Enter(this.MonitorObject);

            string strDetails = "";         // String containing trace log on entry and exit
            string strParameters = "";      // String containing trace log on parameters set for the method
            string strSource = "SetDataUnit";
            // Set only in the catch block. LogMessage uses it in the finally block to log the
            // entry as a failure.
            bool blnExceptionError = false;

            try
            {
                strDetails += "(";
                strDetails += String.Format("enDataUnit {0}", Enum.GetName(typeof(Enumerations.DataUnitEnum), (int)enDataUnit));
                strDetails += ") - ";
                // m_intCurrentSubSystem is cast by Enum.GetName. A value with no matching member
                // gives null, which Format writes as an empty name.
                strDetails += String.Format("Subsystem {0} - ", Enum.GetName(typeof(Enumerations.SubSystemEnum), m_intCurrentSubSystem));

                strParameters += String.Format("set datat unit value = {0}", Enum.GetName(typeof(Enumerations.DataUnitEnum), (int)enDataUnit));

                // Validate the datat unit
                switch (enDataUnit)
                {
                    case Enumerations.DataUnitEnum.Unit_mm:
                        // The integer code kept in m_intDataUnit is 0 for millimetres and 1 for
                        // inches.
                        this.m_intDataUnit = 0;
                        break;

                    case Enumerations.DataUnitEnum.Unit_Inch:
                        this.m_intDataUnit = 1;
                        break;

                    default:
                        String err = String.Format("{0}", "Invalid data unit");
                        // ThrowNE is expected to throw. The catch block below then logs the
                        // exception and rethrows it, so m_intDataUnit keeps its earlier value.
                        ThrowNE(strParameters, err);
                        break;
                }
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                // Reached for every exception, including the one from ThrowNE. The handler
                // rethrows, so the method never returns normally after an error.
                AllExceptionHandler(strSource, strDetails, e); // Logs and Rethrows the exception
            }
            finally
            {
                // Log the details
                LogMessage(strSource, strDetails, strParameters, Enumerations.LoggingLevelEnum.logSet, blnExceptionError);

                // Released here only. Any early return added inside the try block still passes
                // through this line.
                System.Threading.Monitor.Exit(this.MonitorObject);
            }
        } // SetDataUnit()

        #endregion

        #region " Validation methods "

        /// <summary>
        /// Validate the chuck barrier value
        /// </summary>
        /// <param name="dblValue">Given chuck barrier value</param>
        /// <param name="strSource">Name of the method where the actual validation data is inputted</param>
        /// <param name="intErrorCode">Associated index of the exception message error</param>
        /// <returns>None</returns>
        private void ValidateChuckBarrier(double dblValue, string strSource, int intErrorCode)
        {
        } // ValidateChuckBarrier()

        /// <summary>
        /// Validate the chuck barrier position value
        /// </summary>
        /// <param name="dblValue">Given chuck barrier value</param>
        /// <param name="strSource">Name of the method where the actual validation data is inputted</param>
        /// <param name="intErrorCode">Associated index of the exception message error</param>
        /// <returns>None</returns>
        private void ValidateChuckBarrierPosition(double dblValue, string strSource, int intErrorCode)
        {
        } // ValidateChuckBarrierPosition()

        /// <summary>
        /// Validate the chuck SET offset value
        /// </summary>
        /// <param name="dblValue">Given chuck offset value</param>
        /// <param name="strSource">Name of the method where the actual validation data is inputted</param>
        /// <param name="intErrorCode">Associated index of the exception message error</param>
        /// <returns>None</returns>
        private void ValidateChuck2ZeroOffset(double dblValue, string strSource, int intErrorCode)
        {
        } // ValidateChuck2ZeroOffset()

        #endregion
    } // CChuck Class
}
