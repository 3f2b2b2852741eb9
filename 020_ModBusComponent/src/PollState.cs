/*
 * A stateless poll marker whose instances all compare equal and clone to fresh empty instances.
 */
using System;

namespace ModBusComponent
{
    public class PollState : IEquatable<PollState>, ICloneable
    {
        /// <summary>
        /// Reachable only through an IEquatable&lt;PollState&gt; reference, and true for any
        /// argument.
        /// </summary>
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
