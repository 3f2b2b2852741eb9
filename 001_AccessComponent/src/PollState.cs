/*
 * A poll state holding no data: through IEquatable every instance equals every other, and cloning
 * returns a new empty instance.
 */
using System;
using Predator.CNCService.Plugins.Templates;

namespace AccessComponent
{
    public class PollState : IEquatable<PollState>, ICloneable
    {
        #region IEquatable Members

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
