using System;

namespace FanucBackupComponent.TriggerStyle
{
    /// <summary>
    /// Fires when the polled machine variable's text reading equals TriggerValue.
    /// </summary>
    public class VariableTrigger : ITriggerStyle
    {
        #region Fields/Properties/Initialization Methods

        /// <summary>
        /// Defaults to variable 0 with a trigger value of "1".
        /// </summary>
        public VariableTrigger()
        {
            VariableNumber = 0; TriggerValue = "1";
        }

        public VariableTrigger(uint variableNumber, string triggerValue)
        {
            VariableNumber = variableNumber;
            TriggerValue = triggerValue;
        }
        public uint VariableNumber;
        public string TriggerValue;

        public Func<uint, string> m_TriggerCheckLambda;
        public Action m_ResetLambda;
        #endregion

        /// <summary>
        /// Is the trigger currently at the state to start
        /// </summary>
        /// <returns></returns>
        public bool IsTriggered()
        {
            // SetVariableRequestMethod must be called before this, because the lambda supplies the
            // reading.
            string results = m_TriggerCheckLambda.Invoke(VariableNumber);
            double doubleResults = 0.0;
            double doubleTriggerValue = 0.0;
            // Both values must parse as numbers, and then they are compared as strings. So a
            // reading of "1.0" does not match a trigger value of "1".
            if (Double.TryParse(results, out doubleResults) && 
                Double.TryParse(TriggerValue, out doubleTriggerValue) &&
                (results == TriggerValue))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Isn't being used for this type of triggerstyle, but allows for a custom variable trigger
        /// </summary>
        public void ResetTrigger()
        {
            // Invoke our lambda
            m_ResetLambda?.Invoke();
        }

        /// <summary>
        /// Sets the lambda for checking the poll return value
        /// Input is a uint for the variable, output is a string
        /// </summary>
        /// <param name="lambda"></param>
        public void SetVariableRequestMethod(Func<uint, string> lambda)
        {
            m_TriggerCheckLambda = lambda;
        }

        /// <summary>
        /// Allows for adding on a custom reset lambda if necessary. Since it will be
        /// atlernating between backups if many triggers are launched, the trigger itself
        /// must be able to reset itself
        /// </summary>
        /// <param name="lambda"></param>
        public void SetVariableResetMethod(Action lambda)
        {
            m_ResetLambda = lambda;
        }

    }
}
