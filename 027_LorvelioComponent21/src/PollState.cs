/*
 * A poll state with no fields: through its interfaces, all instances compare equal and each clone
 * is a new instance.
 */
using System;

namespace LorvelioComponent_21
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
