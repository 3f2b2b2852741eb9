/*
 * Provides a P200 turret data object that sets its offset and tool number limits at construction
 * and stores a metric or inch data unit. It also creates a controller-specific F-command object on
 * demand, shared by every CTurret instance. The constructor sets the limits, creates a CTools
 * instance and then calls CreateFCommand. If any of these steps throws, Dispose(true) runs before
 * the exception propagates. SetDataUnit holds MonitorObject for the whole call and logs the
 * outcome.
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
    /// This class provides services to get turret information of P200 controller.
    /// </summary>
    public class CTurret : CBase
    {
        #region Private data members

        /// <summary>
        /// Static, so one command object serves all instances. It is created by the first CTurret
        /// built on a P300SLP or P300L control while the field is null, and reused after that.
        /// </summary>
        protected static CFCommand m_objFCommand=null;

        private double m_dblMaxTurretOffset;
        private double m_dblMinTurretOffset;
        private double m_dblMaxYTurretOffset;
        private double m_dblMinYTurretOffset;
        private int    m_intMaxToolNo;
        private int    m_intMinToolNo;
        private int    m_intMaxToolNo2;
        private int    m_intMinToolNo2;
        private CTools m_objTools; // Instance of CTools.

        #endregion


        #region Constructor and Destructors

        /// <summary>
        /// This is a constructor of CTurret.
        /// </summary>
        public CTurret():base("031","CTurret")
        {
            bool disposeObj=true;

            try
            {
                //Max/min value of turret offset
                m_dblMaxTurretOffset = 99999.999;
                m_dblMinTurretOffset = -99999.999;

                //Max/min value of y direction turret offset
                m_dblMaxYTurretOffset = 10.0;
                m_dblMinYTurretOffset = -10.0;

                //Max/Min tool number of spindle1
                m_intMaxToolNo = Constants.MAX_TOOL_NO;
                m_intMinToolNo = Constants.MIN_TOOL_NO;

                //Max/Min tool number of spindle2
                m_intMaxToolNo2 = Constants.MAX_TOOL_NO_SUB;
                m_intMinToolNo2 = Constants.MIN_TOOL_NO_SUB;

                // A failure in either of these two calls leaves disposeObj true, so the finally
                // disposes the partly built object.
                m_objTools = new CTools();
                CreateFCommand();

                disposeObj=false;
            }
            finally
            {
                if (disposeObj)
                {
                    Dispose(true); //call our own dipsose function to release COM.
                }
            }
        } //End of constructor CTurret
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
                strSource += String.Format("SubSystemEnum {0} - ", Enum.GetName(typeof(SubSystemEnum),m_intCurrentSubSystem ));

                strMessage += String.Format("set data unit value = {0}",Enum.GetName(typeof(DataUnitEnum),enDataUnit));

                // Only Unit_mm and Unit_Inch (or its alias unitInch) are stored, as 0 or 1. Any
                // other value is reported through ThrowNE and handled by the catch, and
                // m_intDataUnit is left unchanged.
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
        }
        #endregion
	
        #region Private methods

        protected void CreateFCommand()
        {
            // Once the field holds an object, it is never replaced. For other control types the
            // field stays null, so every new CTurret repeats this check.
            if(null==m_objFCommand) // Not created before
            {
                // ControlTypeEnum is a flags enum, but these tests use exact equality. A combined
                // value such as P300SLP | P300L matches neither branch and leaves the field null.
                if(GetControlType()==ControlTypeEnum.P300SLP)
                {
                    m_objFCommand = new CP300SFCommand(); 
                }        
                else if(GetControlType()==ControlTypeEnum.P300L)
                {
                    m_objFCommand = new CP300LFCommand(); 
                }
                else
                {
                    m_objFCommand = null;
                }
            }
        }//End of CreateFCommand
        #endregion

    } //End of CTurret
}
