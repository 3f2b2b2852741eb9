using Predator.Policies;

namespace MTConnectComponent
{
    /// <summary>
    /// The policies for doing error processing.
    /// </summary>
    public class ReportingPolicies
    {
        /// <summary>
        /// The policy for a control mode is 'missing'.
        /// </summary>
        public DoOnlyCount ControllerModeMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the execute mode is 'missing'.
        /// </summary>
        public DoOnlyCount ExecutionModeMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the spindle speed is 'missing'.
        /// </summary>
        public DoOnlyCount SpindleSpeedMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the feed rate is 'missing'.
        /// </summary>
        public DoOnlyCount FeedRateMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the rapid override is 'missing'.
        /// </summary>
        public DoOnlyCount RapidOverrideMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the feedrate override is 'missing'.
        /// </summary>
        public DoOnlyCount FeedRateOverrideMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the Spindle override is 'missing'.
        /// </summary>
        public DoOnlyCount SpindleOverrideMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the spindle load is 'missing'.
        /// </summary>
        public DoOnlyCount SpindleLoadMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the tool number is 'missing'.
        /// </summary>
        public DoOnlyCount ToolNumberMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the length offset is 'missing'.
        /// </summary>
        public DoOnlyCount LengthOffsetMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the work offset is 'missing'.
        /// </summary>
        public DoOnlyCount WorkOffsetMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the radial offset is 'missing'.
        /// </summary>
        public DoOnlyCount RadialOffsetMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the program number is 'missing'.
        /// </summary>
        public DoOnlyCount ProgramNumberMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the line number is 'missing'.
        /// </summary>
        public DoOnlyCount LineNumberMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the line label is 'missing'.
        /// </summary>
        public DoOnlyCount LineLabelMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the part count is 'missing'.
        /// </summary>
        public DoOnlyCount PartCountMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the work holding ID is 'missing'.
        /// </summary>
        public DoOnlyCount WorkHoldingIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the part ID is 'missing'.
        /// </summary>
        public DoOnlyCount PartIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the pallet ID is 'missing'.
        /// </summary>
        public DoOnlyCount PalletIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the operator ID is 'missing'.
        /// </summary>
        public DoOnlyCount OperatorIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the maintenance ID is 'missing'.
        /// </summary>
        public DoOnlyCount MaintenanceIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the setup ID is 'missing'.
        /// </summary>
        public DoOnlyCount SetupIDMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the material is 'missing'.
        /// </summary>
        public DoOnlyCount MaterialMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the working state is 'missing'.
        /// </summary>
        public DoOnlyCount WorkingMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the loaded state is 'missing'.
        /// </summary>
        public DoOnlyCount LoadedMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the operating state is 'missing'.
        /// </summary>
        public DoOnlyCount OperatingMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the powered state is 'missing'.
        /// </summary>
        public DoOnlyCount PoweredMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for the power state.
        /// </summary>
        public DoOnlyCount PowerStateMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for having the line power missing.
        /// </summary>
        public DoOnlyCount LinePowerMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for having the control power missing.
        /// </summary>
        public DoOnlyCount ControlPowerMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for having the primary bar missing.
        /// </summary>
        public DoOnlyCount EndOfPrimaryBarMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for having the auxiliary bar missing.
        /// </summary>
        public DoOnlyCount EndOfAuxiliaryBarMissing = new DoOnlyCount(1);

        /// <summary>
        /// The policy for how to handle a functional mode being missing.
        /// </summary>
        public DoOnlyCount FunctionalModeMissing = new DoOnlyCount(1);
    }
}
