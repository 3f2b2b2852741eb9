/*
 * Declares two COM classes that managed code uses to drive a machine connection and to receive
 * file-system events from it. Each extern method carries no managed body, so the runtime forwards
 * every call to the wrapped COM object through the interface that declares it. JHMachineClass
 * handles connecting, state and connection properties, including key-pair setup, while
 * JHFileSystemEventsClass is bound to a connection object through Init and PutConnectionName. Both
 * list event source interfaces, so handlers attached through the generated event interfaces
 * receive callbacks raised by the COM side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;
namespace AlroNix
{
    /// <summary>
    /// The ComSourceInterfaces string is a null-separated list of event interface names ending in a
    /// double null, which is how the attribute accepts several source interfaces at once.
    /// </summary>
    [ComImport]
    [Guid("6663C824-03EA-4FF8-BCA5-0FDF250B28A9")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("AlroNix._DJHFileSystemEvents\0AlroNix._IJHFileSystemEvents\0\0")]
    public class JHFileSystemEventsClass : IEventObject, JHFileSystemEvents, _DJHFileSystemEvents_Event, _IJHFileSystemEvents_Event
    {
        /// <summary>
        /// Takes the connection object as a raw IUnknown, so any COM object can be passed and the
        /// COM side decides whether it accepts it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Init([In] [MarshalAs(UnmanagedType.IUnknown)] object pIUnknownOfCncObject);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void PutConnectionName([MarshalAs(UnmanagedType.BStr)] string connectionName);
    }

    /// <summary>
    /// FCanCreate marks the coclass as creatable, so constructing it with new makes the runtime
    /// create the COM object registered under this GUID.
    /// </summary>
    [ComImport]
    [Guid("8FA3D2F7-51B3-4E5F-BCC6-D2F7D7FCA7C1")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("AlroNix._DJHMachineEvents2\0AlroNix._IJHMachineEvents2\0\0")]
    public class JHMachineClass : IJHMachine4, JHMachine, _DJHMachineEvents2_Event, _IJHMachineEvents2Internal, IJHConnection3, _IJHMachineEvents2_Event
    {
        /// <summary>
        /// DispId values fix the dispatch numbers that late-bound IDispatch callers see, so
        /// changing them breaks scripting clients even if the names stay the same.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Connect([In] [MarshalAs(UnmanagedType.BStr)] string bstrConnectionName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void Disconnect();

        /// <summary>
        /// The result comes back as a plain IUnknown, so the caller must cast it to the interface
        /// matching the requested enum value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.IUnknown)]
        public virtual extern object GetInterface([In] DNC_INTERFACE_OBJECT requestedInterface);

        /// <summary>
        /// The connection name travels as an in/out VARIANT by reference, so the COM side can
        /// replace the caller's object with a new value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void ConfigureConnection([In] DNC_CONFIGURE_MODE mode, [In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object pbstrConnectionName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IJHConnectionList ListConnections();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern DNC_STATE GetState();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void ConnectRequest([In] [MarshalAs(UnmanagedType.BStr)] string bstrConnectionName);

        /// <summary>
        /// FHidden keeps this method out of type-library browsers, but callers can still invoke it
        /// by name or DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void SetAccessMode([In] DNC_ACCESS_MODE accessMode, [In] [MarshalAs(UnmanagedType.BStr)] string bstrPassword);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetVersionComInterface();

        /// <summary>
        /// The optional client name and GUID are VARIANT-marshaled objects, so callers may leave
        /// them out instead of passing strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void ConnectRequest2([In] [MarshalAs(UnmanagedType.BStr)] string bstrConnectionName, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientName, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientGUID);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void ConnectRequest3([In] [MarshalAs(UnmanagedType.Interface)] IJHConnection2 pIConnection, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientName, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientGUID);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern void ConnectRequest4([In] [MarshalAs(UnmanagedType.Interface)] IJHConnection3 pIConnection, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientName, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrClientGUID);

        /// <summary>
        /// This method and those after it declare no DispId here and take their dispatch identity
        /// from the interface that defines them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnStateChanged([In] DNC_EVT_STATE @event);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IJHConnection Clone();

        /// <summary>
        /// The custom marshaler wraps the COM enumerator that is returned in a managed IEnumerator,
        /// so callers can iterate it like any .NET sequence.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IJHConnectionProperty get_ConnectionProperty([In] DNC_CONNECTION_PROPERTY conProp);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Configure([In] DNC_CNC_TYPE cncType, [In] DNC_PROTOCOL protocol);

        /// <summary>
        /// Property values go out and come back as VARIANT objects, so the caller must cast the
        /// result to the type expected for the given property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_propertyValue([In] DNC_CONNECTION_PROPERTY conProp);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_propertyValue([In] DNC_CONNECTION_PROPERTY conProp, [In] [MarshalAs(UnmanagedType.Struct)] object pPropertyValue);

        /// <summary>
        /// The key-pair methods take mayOverwrite as an int instead of a bool, so the caller passes
        /// the raw integer the COM method expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairToProperties([In] [MarshalAs(UnmanagedType.BStr)] string bstrKeysDir, [In] int mayOverwrite, [In] [Optional] [MarshalAs(UnmanagedType.Struct)] object varbstrPrivateKeyPassword);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairToPropertiesEx([In] [MarshalAs(UnmanagedType.BStr)] string bstrKeysDir, [In] int mayOverwrite, [In] [MarshalAs(UnmanagedType.BStr)] string bstrPrivateKeyPassword, [In] [MarshalAs(UnmanagedType.BStr)] string bstrPrivateKeyName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairFromProperties([In] int mayOverwrite);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetHostKeyToProperty();

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RegisterKeyFromProperties();
    }
}
