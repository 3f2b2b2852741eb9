/*
 * Forwards the OnServiceFileCreated call of _IJHDiagnosticsEvents to
 * m_OnServiceFileCreatedDelegate when that field is set; otherwise the call has no effect.
 */
namespace AlroNix
{

[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
public sealed class _IJHDiagnosticsEvents_SinkHelper : _IJHDiagnosticsEvents
{
    public _IJHDiagnosticsEvents_OnServiceFileCreatedEventHandler m_OnServiceFileCreatedDelegate;
    public int m_dwCookie;

    public void OnServiceFileCreated(int result)
    {
        if (!(m_OnServiceFileCreatedDelegate == null))
        {
            // The result code goes to the handler exactly as received, with no check of its value.
            m_OnServiceFileCreatedDelegate(result);
            return;
        }
    }

    internal _IJHDiagnosticsEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnServiceFileCreatedDelegate = (_IJHDiagnosticsEvents_OnServiceFileCreatedEventHandler)null;
    }
}

}
