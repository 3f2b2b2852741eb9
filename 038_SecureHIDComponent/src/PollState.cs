/*
 * A stateless poll state: any two instances compare equal, and Clone returns a fresh instance.
 */
using System;

namespace SecureHIDComponent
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
