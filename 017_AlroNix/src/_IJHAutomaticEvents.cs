/*
 * Declares an IUnknown-based COM event interface whose two methods are called through vtable
 * slots, so their declared order fixes the slot each one occupies.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("41E1B1C0-D124-4C92-82EC-BAAFD560125A")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHAutomaticEvents {
        
        /// <summary>
        /// Declared first, so it takes the first slot after the IUnknown methods; swapping it with
        /// OnDncModeChanged would misroute both calls.
        /// </summary>
        void OnProgramStatusChanged([System.Runtime.InteropServices.InAttribute()] DNC_EVT_PROGRAM programEvent);
        
        void OnDncModeChanged([System.Runtime.InteropServices.InAttribute()] DNC_MODE newDncMode);
    }
}
