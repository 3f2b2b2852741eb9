/*
 * Stateless marker type: every PollState equals every other, and Clone returns a fresh instance.
 */
using System;

namespace OPCComponent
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
