/*
 * Carries no data: any two instances compare equal, and a clone is a new empty one.
 */
using System;

namespace VelvitraComponent {
  public class PollState : IEquatable<VelvitraComponent.PollState>, ICloneable {
    bool IEquatable<PollState>.Equals (PollState other) { return true; }

    Object ICloneable.Clone () { return new PollState (); }
  }
}
