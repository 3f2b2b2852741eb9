/*
 * A stateless poll marker: any two instances compare equal, and cloning one just makes a new
 * instance.
 */
using System;

namespace OracleComponent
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
