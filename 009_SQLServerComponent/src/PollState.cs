/*
 * Poll state that carries no data: every instance equals any other, and a clone is just a fresh
 * instance.
 */
using System;
using Predator.CNCService.Plugins;

namespace SQLServerComponent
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
