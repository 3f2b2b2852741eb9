/*
 * Carries no data. Any two instances compare equal through IEquatable, and cloning simply creates
 * a new empty instance.
 */
namespace TextFileComponent
{
    using System;
    using Predator.CNCService.Plugins.State_Machines;

    public class PollState : IEquatable<PollState>, ICloneable
    {
        #region IEquatable<PollState> Members

        bool IEquatable<PollState>.Equals(PollState other)
        {
            return true;
        }

        #endregion

        #region IClonable Members


        object ICloneable.Clone()
        {
            return new PollState();
        }

        #endregion
    }
}
