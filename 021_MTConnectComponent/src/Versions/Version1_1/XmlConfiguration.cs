/*
 * Mode enumerations for the 1.1 version; controller Invalid is fixed at 99, while execution
 * Invalid takes the next ordinal, 4.
 */
namespace MTConnectComponent.Versions.Version1_1
{
    public enum ExecutionModeEnum
    {
        Ready,         // AUTOMATIC
        Active,        // Transient
        Interrupted,
        Stopped,
        Invalid
    };


    public enum ControllerModeEnum
    {
        Auto,          // AUTOMATIC
        Manual,        // MANUAL
        MDI,           // MANUAL_DATA_INPUT
        SemiAuto,      // SEMI_AUTOMATIC
        Invalid = 99
    };
}
