/*
 * Produces output text for a value only when it differs from the previous one, putting the value
 * in place of the \Value marker in OutputTemplate. A blank template given to the constructor
 * leaves the machine disabled with an empty template.
 */
using System;


namespace FanucRobotComponent
{
    public class RegisterStateMachine
    {
        public Boolean Enabled { get; set; }

        public String OutputTemplate { get; set; }

        public RegisterStateMachine()
        {
            Enabled = false;
            OutputTemplate = String.Empty;
        }

        public RegisterStateMachine( String outputTemplate )
        {
            if ( String.IsNullOrWhiteSpace( outputTemplate ) )
            {
                Enabled = false;
                OutputTemplate = String.Empty;

                return;
            }

            Enabled = true;
            OutputTemplate = outputTemplate;
        }

        private String m_PreviousValue = String.Empty;

        public String ChangeStateTo( String value )
        {
            // Example with template "R=\Value": "5" gives "R=5", "5" again gives empty, and "6"
            // gives "R=6". Since the previous value starts empty, an empty first value also gives
            // empty.
            if ( m_PreviousValue == value )
                return String.Empty;

            m_PreviousValue = value;

            return OutputTemplate.Replace( @"\Value", value );
        }
    }
}
