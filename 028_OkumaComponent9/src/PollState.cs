using System;

namespace OkumaComponent_9
{
    /// <summary>
    /// Poll state of the machine
    /// </summary>
    public class PollState : IEquatable<PollState>, ICloneable
    {
        bool IEquatable<PollState>.Equals(PollState other)
        {
            // PollState carries no fields, so any two instances compare equal.
            return true;
        }

        object ICloneable.Clone()
        {
            // There is no state to copy, so a new empty instance is a full clone.
            return new PollState();
        }
    }
}
