/*
 * Forwards the OnData and OnData2 calls of _IJHDataAccessEvents2 to two separate public delegate
 * fields. Each call reaches only its own field, and a call whose field is still null does nothing.
 */
namespace AlroNix
{

[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
public sealed class _IJHDataAccessEvents2_SinkHelper : _IJHDataAccessEvents2
{
    public _IJHDataAccessEvents_OnDataEventHandler m_OnDataDelegate;
    public _IJHDataAccessEvents2_OnData2EventHandler m_OnData2Delegate;
    public int m_dwCookie;

    public void OnData(int handle, global::System.DateTime timestamp, object data)
    {
        if (!(m_OnDataDelegate == null))
        {
            m_OnDataDelegate(handle, timestamp, data);
            return;
        }
    }

    /// <summary>
    /// The handle and timestamp pass through unchanged together with the entries list. A handler
    /// set only on m_OnDataDelegate is not called here.
    /// </summary>
    public void OnData2(int handle, global::System.DateTime timestamp, JHDataEntry2List entries)
    {
        if (!(m_OnData2Delegate == null))
        {
            m_OnData2Delegate(handle, timestamp, entries);
            return;
        }
    }

    internal _IJHDataAccessEvents2_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnDataDelegate = (_IJHDataAccessEvents_OnDataEventHandler)null;
        m_OnData2Delegate = (_IJHDataAccessEvents2_OnData2EventHandler)null;
    }
}

}
