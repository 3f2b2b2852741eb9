using System;
using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// CCurrentAlarm
    ///
    /// CCurrentAlarm is a class which is a representation of the Current Alarm Structure in AlarmStruct.h
    /// </summary>
    /// <remarks></remarks>
    public class CCurrentAlarm
    {
        //'local variable(s) to hold property value(s)
        private int m_intAlarmNumber;   
        /// <summary>
        /// Each field is copied from the constructor and can be replaced through its property
        /// setter. Nothing here checks the values.
        /// </summary>
        private OSPAlarmLevelEnum m_enAlarmLevel;   
        private string m_strAlarmCode;
        private int m_intObjectNumber;  
        private string m_strAlarmMessage;
        private string m_strObjectMessage;
        private string m_strAlarmCharacterString;

        #region " Load Constructor "

        //Load constructor sets the data passed in.
        /// <summary>
        /// Will set all the data for the public properties
        /// </summary>
        public CCurrentAlarm(int intAlarmNumber, 
                             OSPAlarmLevelEnum enAlarmLevel, 
                             int intAlarmObject,
                             string strAlarmCode, 
                             string strAlarmMessage, 
                             string strObjectMessage,
                             string strAlarmCharacterString)
        {
            this.m_intAlarmNumber = intAlarmNumber;
            this.m_enAlarmLevel = enAlarmLevel;
            this.m_intObjectNumber = intAlarmObject;
            // String.Copy throws ArgumentNullException on a null argument. All four strings must
            // therefore be non-null when the object is constructed, although the setters accept
            // null later.
            this.m_strAlarmCode = String.Copy(strAlarmCode);
            this.m_strAlarmMessage = String.Copy(strAlarmMessage);
            this.m_strObjectMessage = String.Copy(strObjectMessage);
            this.m_strAlarmCharacterString = String.Copy(strAlarmCharacterString);
        }//load constructor

        #endregion

        #region " Public Methods "

        /// <summary>
        /// AlarmNumber
        ///
        /// Will get or set the number or code of the alarm that is current on the NC.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public int AlarmNumber
        {
            get
            {
                // Plain backing-field accessors. They do no locking or validation.
                return m_intAlarmNumber;
            }
            set
            {
                m_intAlarmNumber = value;
            }
        }//AlarmNumber

        /// <summary>
        /// AlarmLevel
        /// Will get or set the severity associated with an alarm
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public OSPAlarmLevelEnum AlarmLevel
        {
            get
            {
                return m_enAlarmLevel;
            }
            set
            {
                m_enAlarmLevel = value;
            }
        }//AlarmLevel

        /// <summary>
        /// AlarmCode
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Will get or set a Current alarm number
        /// </remarks>
        public string AlarmCode
        {
            get
            {
                return m_strAlarmCode;
            }
            set
            {
                m_strAlarmCode = value;
            }
        }//AlarmCode

        /// <summary>
        /// ObjectNumber
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        ///     Will get or set an object number, corresponding to a number given to an action in the Processing alarm dialog
        /// </remarks>
        public int ObjectNumber
        {
            get
            {
                return m_intObjectNumber;
            }
            set
            {
                m_intObjectNumber = value;
            }
        }//ObjectNumber

        /// <summary>
        /// AlarmMessage
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Will get or set the message corresponding to the alarm generated
        /// </remarks>
        public string AlarmMessage
        {
            get
            {
                return m_strAlarmMessage;
            }
            set
            {
                m_strAlarmMessage = value;
            }
        }//AlarmMessage

        /// <summary>
        /// ObjectMessage
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Will get or sets a generic action message corresponding to a number given to an action in the Processing alarm dialog
        /// </remarks>
        public string ObjectMessage
        {
            get
            {
                return m_strObjectMessage;
            }
            set
            {
                m_strObjectMessage = value;
            }
        } //ObjectMessage

        /// <summary>
        /// AlarmCharacterString
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Will get or set an action character string that Processing alarm messages can refer to.
        /// </remarks>
        public string AlarmCharacterString
        {
            get
            {
                return m_strAlarmCharacterString;
            }
            set
            {
                m_strAlarmCharacterString = value;
            }
        } //AlarmCharacterString

        #endregion

    } // End of CCurrentAlarm class
} // End of Lorvelio.CLDATAPI.DataAPI namespace
