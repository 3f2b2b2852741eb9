using System;
using Predator.CNCService.Plugins;

namespace JSONComponent
{
    /// <summary>
    /// Tracks the current state of the protocol when the HTTP connection is utilized
    /// </summary>
    public class PollState : ICloneable, IEquatable<PollState> 
    {
        #region ICloneable Members

        /// <summary>
        /// All instances compare equal because this class holds no state.
        /// </summary>
        bool IEquatable<PollState>.Equals(PollState other)
        {
            return true;
        }

        /// <summary>
        /// With no fields, a clone is just a new instance.
        /// </summary>
        object ICloneable.Clone()
        {
            PollState clone = new PollState();
            return clone;
        }
        #endregion
    }
}
