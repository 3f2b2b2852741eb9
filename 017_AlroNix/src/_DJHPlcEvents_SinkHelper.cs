/*
 * Forwards each OnPlcData call of _DJHPlcEvents to m_OnPlcDataDelegate when that field is set, and
 * ignores the call otherwise.
 */
namespace AlroNix
{

[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
public sealed class _DJHPlcEvents_SinkHelper : _DJHPlcEvents
{
    public _DJHPlcEvents_OnPlcDataEventHandler m_OnPlcDataDelegate;
    public int m_dwCookie;

    public void OnPlcData(string dataKey, ref global::System.Array dataNames, ref global::System.Array dataValues)
    {
        if (!(m_OnPlcDataDelegate == null))
        {
            // Both arrays are passed by ref, so if the handler replaces either array, the caller
            // receives the new one.
            m_OnPlcDataDelegate(dataKey, ref dataNames, ref dataValues);
            return;
        }
    }

    internal _DJHPlcEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnPlcDataDelegate = (_DJHPlcEvents_OnPlcDataEventHandler)null;
    }
}

}
