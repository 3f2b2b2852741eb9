/*
 * Declares a dispatch COM event interface with one notification that passes a DNC_EVT_STATE value
 * describing a machine state event.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHMachineEvents2
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C42C8077-BA2F-44CA-8229-9FA5064185E7")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHMachineEvents2 {
        
        /// <summary>
        /// The parameter name is written with @ because event is a C# keyword. DispId 1, not the
        /// name, is what late-bound calls use.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnStateChanged([System.Runtime.InteropServices.InAttribute()] DNC_EVT_STATE @event);
    }
}
