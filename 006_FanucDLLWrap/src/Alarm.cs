/*
 * Holds one alarm record (number, message, numeric type and axis) and turns the numeric type into
 * a short text code. TypeNumber and AlarmType both write the same type field, so whichever is set
 * last decides what Type and AlarmType return. ToString returns only the message.
 */
using System.Diagnostics.CodeAnalysis;
using Predator.CNCService.Plugins.State_Machines;

namespace FanucDLLWrap
{
    /// <summary>
    /// Keeps this class out of code coverage reports.
    /// </summary>
    [ExcludeFromCodeCoverage]
    public class Alarm : IAlarm
    {
        private int m_AlarmNumber;
        /// <summary>
        /// Starts empty rather than null, so Message and ToString return an empty string until a
        /// message is set.
        /// </summary>
        private string m_AlarmMessage = string.Empty;
        /// <summary>
        /// Type maps the default of 0 to "SW", so an alarm whose type is never set still reports a
        /// code.
        /// </summary>
        private int m_AlarmType = 0;
        private int m_Axis = 0;

        #region Properties

        /// <summary>
        /// Write-only alias for the AlarmType setter; both assign the same field.
        /// </summary>
        public int TypeNumber { set { m_AlarmType = value; } }

        public string Type
        {
            get
            {
                // Only the listed values have a code. For example, 15 gives "EX", but 14, 16, 17,
                // 18, negative values and anything above 19 fall to the default and give an empty
                // string.
                switch (m_AlarmType)
                {
                    case 0:
                        {
                            return "SW";
                        }
                    case 1:
                        {
                            return "PW";
                        }
                    case 2:
                        {
                            return "IO";
                        }
                    case 3:
                        {
                            return "PS";
                        }
                    case 4:
                        {
                            return "OT";
                        }
                    case 5:
                        {
                            return "OH";
                        }
                    case 6:
                        {
                            return "SV";
                        }
                    case 7:
                        {
                            return "SR";
                        }
                    case 8:
                        {
                            return "MC";
                        }
                    case 9:
                        {
                            return "SP";
                        }
                    case 10:
                        {
                            return "DS";
                        }
                    case 11:
                        {
                            return "IE";
                        }
                    case 12:
                        {
                            return "BG";
                        }
                    case 13:
                        {
                            return "SN";
                        }
                    case 15:
                        {
                            return "EX";
                        }
                    case 19:
                        {
                            return "PC";
                        }
                    default:
                        {
                            return string.Empty;
                        }
                }

            }
        }

        public string Message
        {
            get { return m_AlarmMessage; }

            // Null is not rejected here, so after setting null both Message and ToString return
            // null.
            set { m_AlarmMessage = value; }
        }

        public int AlarmType
        {
            get { return m_AlarmType; }
            set { m_AlarmType = value; }
        }

        public int Axis
        {
            get { return m_Axis; }
            set { m_Axis = value; }
        }

        public int Number
        {
            get { return m_AlarmNumber; }
            set { m_AlarmNumber = value; }
        }

        #endregion

        /// <summary>
        /// Number, Type and Axis are left out, so two alarms with the same message print the same.
        /// </summary>
        public override string ToString()
        {
            return m_AlarmMessage;
        }
    }
}
