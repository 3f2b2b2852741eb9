using System;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>
    /// A text value read from a device and the messages its changes make ("\Value" stands for the value).
    /// With no ValueToMatch every new value sends the end text of the old value and the start text of the new
    /// one (the empty-value text when the value is empty). With a ValueToMatch only reaching that value sends
    /// the start text and leaving it the end text. An unchanged value, or a disabled machine, sends nothing.
    /// </summary>
    public class TagStateMachine
    {
        private bool m_HasValue;

        public TagStateMachine(TagEntryConfig entry)
            : this(entry.Start, entry.End, entry.Value, entry.EmptyValue, ScaledValueSupportType.None)
        {
            Enabled = entry.Enabled;
        }

        public TagStateMachine(string startTemplate, string endTemplate, string valueToMatch, string emptyOutputTemplate, ScaledValueSupportType scaledValueSupport)
        {
            StartTemplate = startTemplate ?? string.Empty;
            EndTemplate = endTemplate ?? string.Empty;
            ValueToMatch = valueToMatch ?? string.Empty;
            EmptyOutputTemplate = emptyOutputTemplate ?? string.Empty;
            ScaledValueSupport = scaledValueSupport;
            Enabled = true;
        }

        public bool Enabled { get; set; }
        public string StartTemplate { get; set; }
        public string EndTemplate { get; set; }
        public string ValueToMatch { get; set; }
        public string EmptyOutputTemplate { get; set; }
        public ScaledValueSupportType ScaledValueSupport { get; set; }
        private string CurrentValue { get; set; }

        public string ChangeStateTo(string value)
        {
            value = value ?? string.Empty;
            if (!Enabled || (m_HasValue && value == CurrentValue))
            {
                return string.Empty;
            }
            bool hadValue = m_HasValue;
            string oldValue = CurrentValue;
            m_HasValue = true;
            CurrentValue = value;

            if (ValueToMatch.Length > 0)
            {
                bool wasMatch = hadValue && oldValue == ValueToMatch;
                bool isMatch = value == ValueToMatch;
                if (wasMatch == isMatch)
                {
                    return string.Empty;
                }
                return isMatch ? StringHandling.Value(StartTemplate, value) : StringHandling.Value(EndTemplate, oldValue);
            }

            string end = (hadValue && oldValue.Length > 0) ? StringHandling.Value(EndTemplate, oldValue) : string.Empty;
            return end + StringHandling.Value(value.Length == 0 ? EmptyOutputTemplate : StartTemplate, value);
        }

        /// <summary>Forgets the value, so the next value read is sent as new.</summary>
        public void Reset()
        {
            m_HasValue = false;
            CurrentValue = null;
        }
    }
}
