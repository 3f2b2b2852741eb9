/*
 * A state object with no fields: Equals returns true for any other instance, and Clone returns a
 * new empty PollState.
 */
using Predator.CNCService.Plugins;
using System;

namespace PelveZo
{
    public class PollState : IEquatable<PollState>, ICloneable
    {
        #region IEquatable<PollState> Members
        bool IEquatable<PollState>.Equals(PollState other)
        {
            return true;
                
        }
        object ICloneable.Clone()
        {
            return new PollState();
        }



        #endregion
    }

    
}
