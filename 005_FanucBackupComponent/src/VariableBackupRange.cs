/*
 * Holds an unsigned start and end. The constructor swaps them when they are given in reverse, so
 * (20, 5) stores start 5 and end 20, while the property setters assign without that check.
 */
namespace FanucBackupComponent
{
    public class VariableBackupRange
    {
        #region Fields/Properties/Initializations
        uint m_StartValue;
        uint m_EndValue;
        public VariableBackupRange(uint start, uint end)
        {
            if (start > end)
            {
                m_EndValue = start;
                m_StartValue = end;
            }
            else
            {
                m_EndValue = end;
                m_StartValue = start;
            }
        }

        public uint StartValue { get { return m_StartValue; } set { m_StartValue = value; } }
        public uint EndValue { get { return m_EndValue; } set { m_EndValue = value; } }

        #endregion
    }
}
