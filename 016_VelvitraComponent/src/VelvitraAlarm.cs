/*
 * Exposes a number and a message, set through public fields, via IAlarm; the alarm type is always
 * empty.
 */
using System;
using Predator.CNCService.Plugins.State_Machines;

namespace VelvitraComponent {
  class VelvitraAlarm : IAlarm {
    string IAlarm.Message { get { return m_Message; } }
    string IAlarm.Type { get { return String.Empty; } }
    int IAlarm.Number { get { return m_Number; } }
    public String m_Message;
    public int m_Number;
  }
}
