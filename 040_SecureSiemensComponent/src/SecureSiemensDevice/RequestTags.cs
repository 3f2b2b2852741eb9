/*
 * Central table of the values the component reads from the controller: each tag pairs a short key
 * with an address, mostly slash-separated paths under the Nck, Channel or Bag branches.
 */
using Predator.CNCService.Plugins.Secure;

namespace SecureSiemensComponent.SecureSiemensDevice
{
    static class RequestTags
    {
        /// <summary>
        /// Unlike the other entries, this address is a dotted name rather than a slash path.
        /// </summary>
        public static readonly RequestTag Protocol = new RequestTag("OPCS", "OPC.SINUMERIK.Machineswitch");
        public static readonly RequestTag Brand = new RequestTag("NKTYP", "/Nck/Configuration/nckType");
        public static readonly RequestTag Version = new RequestTag("NKVER", "/Nck/Configuration/nckVersion");
        public static readonly RequestTag AccessLevel = new RequestTag("NKACL", "/Nck/Configuration/accessLevel");
        public static readonly RequestTag SpindleCount = new RequestTag("CHNDP", "/Channel/Configuration/numSpindles");
        public static readonly RequestTag NumberMachineAxes = new RequestTag("NAXIS", "/Channel/Configuration/numMachAxes");
        public static readonly RequestTag CNCAlarmCount = new RequestTag("CNCALARMCOUNT", "/Nck/State/numAlarms");
        /// <summary>
        /// The only entry in the Bag branch.
        /// </summary>
        public static readonly RequestTag OperationMode = new RequestTag("OPMODE", "/Bag/State/opMode");
        public static readonly RequestTag FeedrateOverride = new RequestTag("FROVR", "/Nck/MachineAxis/feedRateOvr");
        public static readonly RequestTag SpindleSpeed = new RequestTag("SPACT", "/Nck/Spindle/actSpeed");
        /// <summary>
        /// Tags named Partial end in an indexed segment with a {0} placeholder, so their address is
        /// a template that needs a value substituted before it names a single item.
        /// </summary>
        public static readonly RequestTag SpindleOverridePartial = new RequestTag("SPOVR", "/Nck/Spindle/speedOvr[{0}]");
        public static readonly RequestTag SpindleLoadPartial = new RequestTag("SPDLD", "/Nck/Spindle/driveLoad[{0}]");
        public static readonly RequestTag SingleBlockMode = new RequestTag("SGBLK", "/Channel/ProgramModification/singleBlockActive");
        public static readonly RequestTag StopMode = new RequestTag("STOPC", "/Channel/State/stopCond");
        /// <summary>
        /// Same placeholder pattern as the spindle entries, here indexing the commanded feedrate
        /// and the program state.
        /// </summary>
        public static readonly RequestTag CommandedFeedratePartial = new RequestTag("CMDFDRT", "/Nck/MachineAxis/cmdFeedRate[{0}]");
        public static readonly RequestTag ProgramStatusPartial = new RequestTag("PROGSTAT", "/Channel/State/acProg[{0}]");
        /// <summary>
        /// Unlike ProgramStatusPartial above, these Channel entries take no index.
        /// </summary>
        public static readonly RequestTag ActualParts = new RequestTag("ACTPARTS", "/Channel/State/actParts");
        public static readonly RequestTag ChannelAlarm = new RequestTag("CHALARM", "/Channel/State/chanAlarm");
        public static readonly RequestTag FeedHoldMode = new RequestTag("FEEDHLD", "/Channel/ProgramModification/FeedStopActive");
        public static readonly RequestTag ProgramName = new RequestTag("PROGRAMNAME", "/Channel/ProgramInfo/progName");
    }
}
