/*
 * Maps a controller mode and execution mode pair to a configured response string, and returns that
 * string only when the pair changes. The constructor copies the texts from a GridConfig into a
 * grid. ChangeStateTo remembers the last pair it was given, so repeated calls with the same pair
 * produce no output.
 */
using MTConnectComponent.Versions.Version1_2;

namespace MTConnectComponent.Versions.Version1_4
{
    public class SpindleGridStateMachine
    {
        /// <summary>
        /// Rows are indexed by execution mode and columns by controller mode. The constructor fills
        /// rows 0 to 7 of columns 0 to 4.
        /// </summary>
        private readonly string[,] m_ResponseMatrix = new string[8, 6];

        /// <summary>
        /// Both modes start as Invalid, so the first valid pair always counts as a change and
        /// returns a response.
        /// </summary>
        private ControllerModeEnum m_CurrentControllerMode = ControllerModeEnum.Invalid;

        private ExecutionModeEnum m_CurrentExecutionMode = ExecutionModeEnum.Invalid;

        #region Constructors

        public SpindleGridStateMachine(GridConfig gridConfig)
        {
            // Column 0 holds the Auto texts in row order Ready, Active, Interrupted, Stopped,
            // FeedHold, PrgStopped, PrgOptionalStop, PrgCompleted. Each later column repeats this
            // row order for Manual, MDI, SemiAuto and Edit.
            m_ResponseMatrix[0, 0] = gridConfig.AutoReady;
            m_ResponseMatrix[1, 0] = gridConfig.AutoActive;
            m_ResponseMatrix[2, 0] = gridConfig.AutoInterrupted;
            m_ResponseMatrix[3, 0] = gridConfig.AutoStopped;
            m_ResponseMatrix[4, 0] = gridConfig.AutoFeedHold;
            m_ResponseMatrix[5, 0] = gridConfig.AutoPrgStopped;
            m_ResponseMatrix[6, 0] = gridConfig.AutoPrgOptionalStop;
            m_ResponseMatrix[7, 0] = gridConfig.AutoPrgCompleted;

            m_ResponseMatrix[0, 1] = gridConfig.ManualReady;
            m_ResponseMatrix[1, 1] = gridConfig.ManualActive;
            m_ResponseMatrix[2, 1] = gridConfig.ManualInterrupted;
            m_ResponseMatrix[3, 1] = gridConfig.ManualStopped;
            m_ResponseMatrix[4, 1] = gridConfig.ManualFeedHold;
            m_ResponseMatrix[5, 1] = gridConfig.ManualPrgStopped;
            m_ResponseMatrix[6, 1] = gridConfig.ManualPrgOptionalStop;
            m_ResponseMatrix[7, 1] = gridConfig.ManualPrgCompleted;

            m_ResponseMatrix[0, 2] = gridConfig.MDIReady;
            m_ResponseMatrix[1, 2] = gridConfig.MDIActive;
            m_ResponseMatrix[2, 2] = gridConfig.MDIInterrupted;
            m_ResponseMatrix[3, 2] = gridConfig.MDIStopped;
            m_ResponseMatrix[4, 2] = gridConfig.MDIFeedHold;
            m_ResponseMatrix[5, 2] = gridConfig.MDIPrgStopped;
            m_ResponseMatrix[6, 2] = gridConfig.MDIPrgOptionalStop;
            m_ResponseMatrix[7, 2] = gridConfig.MDIPrgCompleted;

            m_ResponseMatrix[0, 3] = gridConfig.SemiAutoReady;
            m_ResponseMatrix[1, 3] = gridConfig.SemiAutoActive;
            m_ResponseMatrix[2, 3] = gridConfig.SemiAutoInterrupted;
            m_ResponseMatrix[3, 3] = gridConfig.SemiAutoStopped;
            m_ResponseMatrix[4, 3] = gridConfig.SemiAutoFeedHold;
            m_ResponseMatrix[5, 3] = gridConfig.SemiAutoPrgStopped;
            m_ResponseMatrix[6, 3] = gridConfig.SemiAutoPrgOptionalStop;
            m_ResponseMatrix[7, 3] = gridConfig.SemiAutoPrgCompleted;

            m_ResponseMatrix[0, 4] = gridConfig.EditReady;
            m_ResponseMatrix[1, 4] = gridConfig.EditActive;
            m_ResponseMatrix[2, 4] = gridConfig.EditInterrupted;
            m_ResponseMatrix[3, 4] = gridConfig.EditStopped;
            m_ResponseMatrix[4, 4] = gridConfig.EditFeedHold;
            m_ResponseMatrix[5, 4] = gridConfig.EditPrgStopped;
            m_ResponseMatrix[6, 4] = gridConfig.EditPrgOptionalStop;
            m_ResponseMatrix[7, 4] = gridConfig.EditPrgCompleted;
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// Returns the grid text for a new valid pair, or an empty string when either mode is
        /// Invalid or the pair matches the stored one. The given pair is stored in every case.
        /// </summary>
        public string ChangeStateTo(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode)
        {
            // An Invalid mode is still stored, so the next valid pair is treated as a change even
            // if it matches the pair before the Invalid one.
            if (controllerMode == ControllerModeEnum.Invalid ||
                executionMode == ExecutionModeEnum.Invalid)
            {
                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;

                return string.Empty;
            }
            else if (m_CurrentControllerMode == controllerMode &&
                     m_CurrentExecutionMode == executionMode)
            {
                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;

                // Returning empty here keeps an unchanged state from producing the same response
                // again.
                return string.Empty;
            }
            else
            {
                // The enum integer values serve directly as grid indices, so the enum order must
                // match the row and column order set in the constructor.
                int i = (int)controllerMode;
                int j = (int)executionMode;

                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;

                // For example, if the execution mode casts to 1 and the controller mode to 0, this
                // returns [1, 0], the AutoActive text.
                return m_ResponseMatrix[j, i];
            }
        }

        #endregion Methods
    }
}
