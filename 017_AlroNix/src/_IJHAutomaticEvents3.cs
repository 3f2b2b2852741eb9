/*
 * Declares an IUnknown-based COM event interface that extends _IJHAutomaticEvents2 and adds
 * OnExecutionModeChanged. Calls go through vtable slots, and .NET lays out a COM interface only
 * from its own declared members. For that reason the inherited methods are redeclared with new
 * ahead of the added one. Reordering, removing or inserting any of them shifts the slots and
 * misroutes calls.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("F620BABE-3BCC-468D-BDB7-4508793B28AB")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHAutomaticEvents3 : _IJHAutomaticEvents2 {
        
        /// <summary>
        /// Holds the first slot after the IUnknown methods; new hides the inherited declaration of
        /// the same signature.
        /// </summary>
        new void OnProgramStatusChanged([System.Runtime.InteropServices.InAttribute()] DNC_EVT_PROGRAM programEvent);
        
        new void OnDncModeChanged([System.Runtime.InteropServices.InAttribute()] DNC_MODE newDncMode);
        
        /// <summary>
        /// varNumericValue marshals as a VARIANT and bstrValue as a string, so each message carries
        /// a boxed numeric value alongside a text value for the given channel.
        /// </summary>
        new void OnExecutionMessage(
                    [System.Runtime.InteropServices.InAttribute()] int lChannel, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varNumericValue, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrValue);
        
        /// <summary>
        /// dTimeStamp arrives as an OLE DATE converted to DateTime, and the new program name
        /// arrives as a string.
        /// </summary>
        new void OnProgramChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lChannel, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime dTimeStamp, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrNewProgram);
        
        /// <summary>
        /// Passes the outgoing and incoming tools as IJHToolId interface pointers, followed by the
        /// timestamp.
        /// </summary>
        new void OnToolChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lChannel, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] IJHToolId pidToolOut, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] IJHToolId pidToolIn, 
                    [System.Runtime.InteropServices.InAttribute()] System.DateTime dTimeStamp);
        
        /// <summary>
        /// The only member without new, so it is the one this interface adds. It must stay last so
        /// the inherited slots keep their positions.
        /// </summary>
        void OnExecutionModeChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lChannel, 
                    [System.Runtime.InteropServices.InAttribute()] DNC_EXEC_MODE executionMode);
    }
}
