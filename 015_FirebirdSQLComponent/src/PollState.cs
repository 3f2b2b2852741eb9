namespace FirebirdSQLComponent {
    using System;

    /// <summary>
    /// The poll state which is attached to each device object
    /// </summary>
    public class PollState : IEquatable<PollState>, ICloneable {
        #region IEquatable Members

        /// <summary>
        /// Every PollState compares equal to any other, since the class holds no state to compare.
        /// </summary>
        bool IEquatable<PollState>.Equals( PollState other ) {
            return true;
        }

        #endregion
        #region ICloneable Members

        /// <summary>
        /// A clone is just a new empty instance.
        /// </summary>
        object ICloneable.Clone() {
            return new PollState();
        }

        #endregion
    }
}
