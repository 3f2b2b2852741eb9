/*
 * A stateless poll marker: any two instances compare equal through IEquatable, and cloning just
 * creates a new empty instance.
 */
using System;

namespace SecureSiemensComponent
{
    public class PollState : IEquatable<PollState>, ICloneable
    {
        #region IEquatable<PollState> Members

        bool IEquatable<PollState>.Equals(PollState other)
        {
           return true;
        }

        #endregion

        #region ICloneable Members

        object ICloneable.Clone()
        {
            return new PollState();
        }

        #endregion
    }
}
