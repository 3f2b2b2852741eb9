/*
 * Receives the four error event calls of the _DJHErrorEvents interface and forwards each one to
 * its matching public delegate field, if that field is set. Callers assign the delegate fields
 * after construction. A call that arrives while its field is still null is dropped without effect.
 * The four methods share no other state.
 */
namespace AlroNix
{

/// <summary>
/// ClassInterfaceType.None stops COM from generating a class interface, so only the implemented
/// _DJHErrorEvents members are exposed. FHidden marks the type as hidden in the type library.
/// </summary>
[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
public sealed class _DJHErrorEvents_SinkHelper : _DJHErrorEvents
{
    public _DJHErrorEvents_OnErrorEventHandler m_OnErrorDelegate;
    public _DJHErrorEvents_OnErrorClearedEventHandler m_OnErrorClearedDelegate;
    public _DJHErrorEvents_OnError2EventHandler m_OnError2Delegate;
    public _DJHErrorEvents_OnErrorCleared2EventHandler m_OnErrorCleared2Delegate;
    /// <summary>
    /// Starts at zero in the constructor; no method here reads it.
    /// </summary>
    public int m_dwCookie;

    public void OnError(DNC_ERROR_GROUP errorGroup, int errorNumber, DNC_ERROR_CLASS errorClass, string errorText, int channel)
    {
        if (!(m_OnErrorDelegate == null))
        {
            m_OnErrorDelegate(errorGroup, errorNumber, errorClass, errorText, channel);
            return;
        }
    }

    public void OnErrorCleared(int errorNumber, int channel)
    {
        if (!(m_OnErrorClearedDelegate == null))
        {
            m_OnErrorClearedDelegate(errorNumber, channel);
            return;
        }
    }

    public void OnError2(JHErrorEntry errorEntry)
    {
        if (!(m_OnError2Delegate == null))
        {
            m_OnError2Delegate(errorEntry);
            return;
        }
    }

    public void OnErrorCleared2(JHErrorEntry errorEntry)
    {
        if (!(m_OnErrorCleared2Delegate == null))
        {
            m_OnErrorCleared2Delegate(errorEntry);
            return;
        }
    }

    internal _DJHErrorEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnErrorDelegate = (_DJHErrorEvents_OnErrorEventHandler)null;
        m_OnErrorClearedDelegate = (_DJHErrorEvents_OnErrorClearedEventHandler)null;
        m_OnError2Delegate = (_DJHErrorEvents_OnError2EventHandler)null;
        m_OnErrorCleared2Delegate = (_DJHErrorEvents_OnErrorCleared2EventHandler)null;
    }
}

}
