using System;
using System.Globalization;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>
    /// A numeric value (feed, speed, load, a threshold tag) that sends its template when it first reads and then
    /// whenever it has moved at least DeltaPercent percent away from the value last sent. Values above Maximum
    /// count as Maximum. "\Value" stands for the value, "\Delta" for the change since the last one sent.
    /// </summary>
    public class SpindleFeedStyleStateMachine
    {
        private bool m_HasValue;
        private double m_LastValue;

        public SpindleFeedStyleStateMachine(string template, uint deltaPercent, int maximum, ScaledValueSupportType scaledValueSupport)
        {
            Template = template ?? string.Empty;
            DeltaPercent = deltaPercent;
            Maximum = maximum;
            ScaledValueSupport = scaledValueSupport;
            Enabled = true;
        }

        public bool Enabled { get; set; }
        public string Template { get; set; }
        public uint DeltaPercent { get; set; }
        public int Maximum { get; set; }
        public ScaledValueSupportType ScaledValueSupport { get; set; }

        /// <summary>Enabled with a text to send.</summary>
        public bool ShouldBeProcessed
        {
            get { return Enabled && !string.IsNullOrEmpty(Template); }
        }

        public string ChangeStateTo(double value)
        {
            if (!Enabled)
            {
                return string.Empty;
            }
            value = Math.Min(value, Maximum);
            double delta = m_HasValue ? value - m_LastValue : 0;
            if (m_HasValue && (delta == 0 || Math.Abs(delta) * 100 < Math.Abs(m_LastValue) * DeltaPercent))
            {
                return string.Empty;
            }
            m_HasValue = true;
            m_LastValue = value;
            return string.IsNullOrEmpty(Template) ? string.Empty : Template.Replace("\\Delta", Text(delta)).Replace("\\Value", Text(value));
        }

        /// <summary>Forgets the last value sent, so the next value is sent.</summary>
        public void Reset()
        {
            m_HasValue = false;
        }

        private string Text(double value)
        {
            if (ScaledValueSupport == ScaledValueSupportType.ConvertToInteger)
            {
                value = Math.Round(value);
            }
            return value.ToString(CultureInfo.InvariantCulture);
        }
    }
}
