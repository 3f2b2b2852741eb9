/*
 * Poll state that carries no data: every instance equals every other, and cloning returns a new
 * empty instance.
 */
using System;

namespace MTConnectComponent
{
    public class PollState : IEquatable<PollState>, ICloneable
    {

        bool IEquatable<PollState>.Equals(PollState other)
        {
            return true;
        }

        object ICloneable.Clone()
        {
            return new PollState();
        }
    }
}
