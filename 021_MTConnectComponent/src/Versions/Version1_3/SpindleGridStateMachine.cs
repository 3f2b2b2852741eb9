/*
 * Maps each pairing of controller mode and execution mode to a configured response string, and
 * reports that string only when the pairing changes. The constructor copies the GridConfig values
 * into an 8 by 6 table once. ChangeStateTo then remembers the last pair it saw and looks up the
 * table only for a new, valid pair. Both current modes start as Invalid, so the first valid call
 * always yields a table entry.
 */
namespace MTConnectComponent.Versions.Version1_3
{
	/// <summary>
	/// ChangeStateTo reads and writes the two current-mode fields without any locking.
	/// </summary>
	public class SpindleGridStateMachine
	{
		#region constructor

		/// <summary>
		/// Constructs a new SpindleGridStateMachine instance with the specified values.
		/// </summary>
		public SpindleGridStateMachine( GridConfig gridConfig )
		{
			// Rows are execution states, from Ready at 0 to PrgOptionalStop at 7, and columns are
			// controller modes, from Auto at 0 to SingleBlock at 5. ChangeStateTo indexes the
			// table by the enums' integer values, so this order must match them.
			m_ResponseMatrix[ 0, 0 ] = gridConfig.AutoReady;
			m_ResponseMatrix[ 1, 0 ] = gridConfig.AutoActive;
			m_ResponseMatrix[ 2, 0 ] = gridConfig.AutoInterrupted;
			m_ResponseMatrix[ 3, 0 ] = gridConfig.AutoStopped;
			m_ResponseMatrix[ 4, 0 ] = gridConfig.AutoFeedHold;
			m_ResponseMatrix[ 5, 0 ] = gridConfig.AutoPrgStopped;
			m_ResponseMatrix[ 6, 0 ] = gridConfig.AutoPrgCompleted;
			m_ResponseMatrix[ 7, 0 ] = gridConfig.AutoPrgOptionalStop;

			m_ResponseMatrix[ 0, 1 ] = gridConfig.ManualReady;
			m_ResponseMatrix[ 1, 1 ] = gridConfig.ManualActive;
			m_ResponseMatrix[ 2, 1 ] = gridConfig.ManualInterrupted;
			m_ResponseMatrix[ 3, 1 ] = gridConfig.ManualStopped;
			m_ResponseMatrix[ 4, 1 ] = gridConfig.ManualFeedHold;
			m_ResponseMatrix[ 5, 1 ] = gridConfig.ManualPrgStopped;
			m_ResponseMatrix[ 6, 1 ] = gridConfig.ManualPrgCompleted;
			m_ResponseMatrix[ 7, 1 ] = gridConfig.ManualPrgOptionalStop;

			m_ResponseMatrix[ 0, 2 ] = gridConfig.MDIReady;
			m_ResponseMatrix[ 1, 2 ] = gridConfig.MDIActive;
			m_ResponseMatrix[ 2, 2 ] = gridConfig.MDIInterrupted;
			m_ResponseMatrix[ 3, 2 ] = gridConfig.MDIStopped;
			m_ResponseMatrix[ 4, 2 ] = gridConfig.MDIFeedHold;
			m_ResponseMatrix[ 5, 2 ] = gridConfig.MDIPrgStopped;
			m_ResponseMatrix[ 6, 2 ] = gridConfig.MDIPrgCompleted;
			m_ResponseMatrix[ 7, 2 ] = gridConfig.MDIPrgOptionalStop;

			m_ResponseMatrix[ 0, 3 ] = gridConfig.SemiAutoReady;
			m_ResponseMatrix[ 1, 3 ] = gridConfig.SemiAutoActive;
			m_ResponseMatrix[ 2, 3 ] = gridConfig.SemiAutoInterrupted;
			m_ResponseMatrix[ 3, 3 ] = gridConfig.SemiAutoStopped;
			m_ResponseMatrix[ 4, 3 ] = gridConfig.SemiAutoFeedHold;
			m_ResponseMatrix[ 5, 3 ] = gridConfig.SemiAutoPrgStopped;
			m_ResponseMatrix[ 6, 3 ] = gridConfig.SemiAutoPrgCompleted;
			m_ResponseMatrix[ 7, 3 ] = gridConfig.SemiAutoPrgOptionalStop;

			m_ResponseMatrix[ 0, 4 ] = gridConfig.EditReady;
			m_ResponseMatrix[ 1, 4 ] = gridConfig.EditActive;
			m_ResponseMatrix[ 2, 4 ] = gridConfig.EditInterrupted;
			m_ResponseMatrix[ 3, 4 ] = gridConfig.EditStopped;
			m_ResponseMatrix[ 4, 4 ] = gridConfig.EditFeedHold;
			m_ResponseMatrix[ 5, 4 ] = gridConfig.EditPrgStopped;
			m_ResponseMatrix[ 6, 4 ] = gridConfig.EditPrgCompleted;
			m_ResponseMatrix[ 7, 4 ] = gridConfig.EditPrgOptionalStop;

			m_ResponseMatrix[ 0, 5 ] = gridConfig.SingleBlockReady;
			m_ResponseMatrix[ 1, 5 ] = gridConfig.SingleBlockActive;
			m_ResponseMatrix[ 2, 5 ] = gridConfig.SingleBlockInterrupted;
			m_ResponseMatrix[ 3, 5 ] = gridConfig.SingleBlockStopped;
			m_ResponseMatrix[ 4, 5 ] = gridConfig.SingleBlockFeedHold;
			m_ResponseMatrix[ 5, 5 ] = gridConfig.SingleBlockPrgStopped;
			m_ResponseMatrix[ 6, 5 ] = gridConfig.SingleBlockPrgCompleted;
			m_ResponseMatrix[ 7, 5 ] = gridConfig.SingleBlockPrgOptionalStop;
		}

		#endregion

		/// <summary>
		/// Returns an empty string when either mode is Invalid or when the pair equals the one last
		/// seen, and otherwise the configured entry. A change in just one of the two modes is
		/// enough to return an entry. For example, if controllerMode casts to 1 and executionMode
		/// to 4, the result is m_ResponseMatrix[4, 1], the ManualFeedHold value.
		/// </summary>
		public string ChangeStateTo( ExecutionModeEnum executionMode, ControllerModeEnum controllerMode )
		{
			//Init or invalid operation mode and execute state
			if( controllerMode == ControllerModeEnum.Invalid || executionMode == ExecutionModeEnum.Invalid )
			{
				//Change the current states 
				m_CurrentControllerMode = controllerMode;
				// Invalid is still stored, so the next valid pair counts as a change and returns
				// its entry, even if it matches the pair seen before the Invalid one.
				m_CurrentExecutionMode = executionMode;

				//Return
				return string.Empty;
			}

			//Compare new state to current state, if equal then no need to updqate
			if( m_CurrentControllerMode == controllerMode && m_CurrentExecutionMode == executionMode )
			{
				//Change the current states 
				m_CurrentControllerMode = controllerMode;
				// A repeated pair has nothing new to report, so polling with an unchanged state
				// keeps producing empty strings.
				m_CurrentExecutionMode = executionMode;

				//Return
				return string.Empty;
			}

			//Get the MTConnect response to the state change
			int iNewSpindleMode = ( int )controllerMode;
			// A value of 8 or more for the row, or 6 or more for the column, throws
			// IndexOutOfRangeException at the lookup, after the current modes below have already
			// been updated.
			int iNewSpindleState = ( int )executionMode;

			//Change the current states 
			m_CurrentControllerMode = controllerMode;
			// The pair is stored before the lookup so the next call compares against it.
			m_CurrentExecutionMode = executionMode;

			//Return
			return m_ResponseMatrix[ iNewSpindleState, iNewSpindleMode ];
		}

		#region Private data members

		/// <summary>
		/// Response matrix representing the inter-mode host function state switching.
		/// </summary>
		private readonly string[ , ] m_ResponseMatrix = new string[ 8, 6 ];

		/// <summary>
		/// A value representing the current controller mode
		/// </summary>
		private ControllerModeEnum m_CurrentControllerMode = ControllerModeEnum.Invalid;

		/// <summary>
		/// A value representing the current execution mode
		/// </summary>
		private ExecutionModeEnum m_CurrentExecutionMode = ExecutionModeEnum.Invalid;

		#endregion
	}
}
