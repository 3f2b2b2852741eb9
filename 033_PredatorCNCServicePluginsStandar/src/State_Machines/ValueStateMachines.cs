using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>An on/off signal: going high sends HighTemplate, going low LowTemplate; an unchanged signal nothing. Enabled until a caller clears it (as the value machines).</summary>
    public class HighLowStateMachine
    {
        private bool? m_State;

        public HighLowStateMachine()
        {
            Enabled = true;
            HighTemplate = string.Empty;
            LowTemplate = string.Empty;
        }

        public bool Enabled { get; set; }
        public string HighTemplate { get; set; }
        public string LowTemplate { get; set; }

        /// <summary>Enabled with a text to send.</summary>
        public bool ShouldBeProcessed
        {
            get { return Enabled && (!string.IsNullOrEmpty(HighTemplate) || !string.IsNullOrEmpty(LowTemplate)); }
        }

        public string ChangeStateTo(bool high)
        {
            if (!Enabled || m_State == high)
            {
                return string.Empty;
            }
            m_State = high;
            return (high ? HighTemplate : LowTemplate) ?? string.Empty;
        }

        public void Reset()
        {
            m_State = null;
        }
    }

    /// <summary>
    /// A value such as a program, part count or line number: a new value sends the end text of the old value and
    /// the start text of the new one ("\Value"; "\Delta" is the numeric change when delta support is on).
    /// </summary>
    public class ProgramPartLineStyleStateMachine
    {
        private string m_Value;

        public ProgramPartLineStyleStateMachine(string startTemplate, string endTemplate, DeltaSupportType deltaSupport, ScaledValueSupportType scaledValueSupport)
        {
            StartTemplate = startTemplate ?? string.Empty;
            EndTemplate = endTemplate ?? string.Empty;
            DeltaSupport = deltaSupport;
            ScaledValueSupport = scaledValueSupport;
            Enabled = true;
        }

        public bool Enabled { get; set; }
        public string StartTemplate { get; set; }
        public string EndTemplate { get; set; }
        public DeltaSupportType DeltaSupport { get; set; }
        public ScaledValueSupportType ScaledValueSupport { get; set; }

        /// <summary>Enabled with a text to send.</summary>
        public bool ShouldBeProcessed
        {
            get { return Enabled && (!string.IsNullOrEmpty(StartTemplate) || !string.IsNullOrEmpty(EndTemplate)); }
        }

        public string ChangeStateTo(string value)
        {
            value = value ?? string.Empty;
            if (!Enabled || value == m_Value)
            {
                return string.Empty;
            }
            string output = EndState() + Fill(StartTemplate, value, Delta(value));
            m_Value = value;
            return output;
        }

        /// <summary>True while no value has been read (or since the last EndState/Reset).</summary>
        public bool IsInit()
        {
            return m_Value == null;
        }

        /// <summary>Ends the current value: returns its end text and forgets it.</summary>
        public string EndState()
        {
            string output = (Enabled && m_Value != null) ? Fill(EndTemplate, m_Value, string.Empty) : string.Empty;
            m_Value = null;
            return output;
        }

        public void Reset()
        {
            m_Value = null;
        }

        private string Delta(string value)
        {
            double oldNumber, newNumber;
            if (DeltaSupport == DeltaSupportType.Disabled || !double.TryParse(m_Value, NumberStyles.Float, CultureInfo.InvariantCulture, out oldNumber)
                || !double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out newNumber))
            {
                return "0";
            }
            return (newNumber - oldNumber).ToString(CultureInfo.InvariantCulture);
        }

        internal static string Fill(string template, string value, string delta)
        {
            return string.IsNullOrEmpty(template) ? string.Empty : template.Replace("\\Delta", delta).Replace("\\Value", value);
        }
    }

    /// <summary>An override in percent (feed, spindle, rapid): a new percentage sends the end text of the old one and the start text of the new one.</summary>
    public class StartEndOverrideStateMachine
    {
        private readonly ProgramPartLineStyleStateMachine m_Value;

        public StartEndOverrideStateMachine(string startTemplate, string endTemplate)
        {
            m_Value = new ProgramPartLineStyleStateMachine(startTemplate, endTemplate, DeltaSupportType.Disabled, ScaledValueSupportType.None);
        }

        public bool Enabled
        {
            get { return m_Value.Enabled; }
            set { m_Value.Enabled = value; }
        }

        public string ChangeStateTo(short percent)
        {
            return m_Value.ChangeStateTo(percent.ToString(CultureInfo.InvariantCulture));
        }

        public void Reset()
        {
            m_Value.Reset();
        }
    }

    /// <summary>
    /// The program override: a running program named by an enabled ProgramOverrideConfig entry sends that entry's
    /// start text ("\Value" the program); leaving it sends its end text.
    /// </summary>
    public class ProgramOverrideStateMachine
    {
        private readonly List<ProgramOverrideEntryConfig> m_Entries;
        private ProgramOverrideEntryConfig m_Current;

        public ProgramOverrideStateMachine(ProgramOverrideConfig config)
        {
            m_Entries = config.Entries;
        }

        public bool IsOverride
        {
            get { return m_Current != null; }
        }

        public string ChangeStateTo(string programName)
        {
            ProgramOverrideEntryConfig entry = m_Entries.FirstOrDefault(e => e.Enabled && e.Name == programName);
            if (entry == null || entry == m_Current)
            {
                return string.Empty;
            }
            string output = ChangeStateToNoLongerOverride();
            m_Current = entry;
            return output + ProgramPartLineStyleStateMachine.Fill(entry.Start, programName, string.Empty);
        }

        public string ChangeStateToNoLongerOverride()
        {
            string output = m_Current == null ? string.Empty : ProgramPartLineStyleStateMachine.Fill(m_Current.End, m_Current.Name, string.Empty);
            m_Current = null;
            return output;
        }
    }

    /// <summary>Macro variables by slot: a new value of an enabled slot sends the slot's end text for the old value and start text for the new one.</summary>
    public class MacroVariableStateMachine
    {
        private readonly string[] m_Values;

        public MacroVariableStateMachine(int count)
        {
            EnabledState = new bool[count];
            StartTemplate = Enumerable.Repeat(string.Empty, count).ToArray();
            EndTemplate = Enumerable.Repeat(string.Empty, count).ToArray();
            m_Values = new string[count];
        }

        public bool[] EnabledState { get; private set; }
        public string[] StartTemplate { get; private set; }
        public string[] EndTemplate { get; private set; }

        public string VariableStateChange(int index, string value)
        {
            value = value ?? string.Empty;
            if (!EnabledState[index] || value == m_Values[index])
            {
                return string.Empty;
            }
            string output = m_Values[index] == null ? string.Empty : ProgramPartLineStyleStateMachine.Fill(EndTemplate[index], m_Values[index], string.Empty);
            m_Values[index] = value;
            return output + ProgramPartLineStyleStateMachine.Fill(StartTemplate[index], value, string.Empty);
        }
    }
}
