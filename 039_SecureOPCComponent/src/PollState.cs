/*
 * Data-free poll state: every instance equals any other, and cloning returns a new one.
 */
using System;

namespace SecureOPCComponent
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
