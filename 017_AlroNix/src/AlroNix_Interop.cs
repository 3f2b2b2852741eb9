/*
 * Wraps a family of COM classes for use from .NET. Each class is a ComImport shell with no fields:
 * its Guid identifies the COM class that `new` creates, and its extern InternalCall methods have
 * no managed body, so the runtime forwards every call to the matching member of the interfaces the
 * class lists. The machine connection class carries connection, configuration, property and key
 * members. The PLC, remote-error and entry classes carry their own operations. Several companion
 * classes expose event source interfaces, and list/enumerator pairs let program positions and
 * software versions be walked with foreach. A failing HRESULT from any forwarded call surfaces as
 * a managed exception rather than a return code.
 */
namespace AlroNix {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Central connection object: its listed interfaces cover connecting, configuring, reading
    /// state and per-connection properties, so one instance can be cast to any of them without a
    /// new COM object. ComSourceInterfaces names the two event interfaces in a NUL-separated list
    /// that ends with a double NUL. Together with the two _Event interfaces, this lets C# handlers
    /// be attached with +=, and the runtime wires them to the COM connection point.
    /// ClassInterface(0) means no automatic class interface is generated, so only the listed
    /// interfaces are reachable.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHMachineEvents2\0AlroNix._IJHMachineEvents2\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("BEB4B3C8-CCD6-4F37-97E6-21DD51BD2F23")]
    public class JHMachineInProcessClass : IJHMachine4, JHMachineInProcess, _DJHMachineEvents2_Event, IJHConnection3, _IJHMachineEvents2_Event {
        /// <summary>
        /// The name is marshaled as a BSTR, so a null string arrives as a null BSTR and an empty
        /// one as a zero-length BSTR. Whether the call blocks until connected is decided by the COM
        /// object; a refusal comes back as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Connect([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
        
        /// <summary>
        /// Forwarded with no arguments; the wrapper keeps no connection flag of its own. GetState
        /// is the only way this code offers to learn what the COM side now holds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Disconnect();
        
        /// <summary>
        /// Returns a bare IUnknown, so the result must be cast to the interface that the enum value
        /// asks for. That cast makes the runtime call QueryInterface. If the object does not
        /// support the interface, the cast throws InvalidCastException rather than returning null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)]
        public virtual extern object GetInterface([System.Runtime.InteropServices.InAttribute()] DNC_INTERFACE_OBJECT requestedInterface);
        
        /// <summary>
        /// The name travels as a VARIANT in both directions. The caller's value goes in, and the
        /// object may replace it before returning, so read the ref argument again after the call
        /// instead of relying on the value passed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void ConfigureConnection([System.Runtime.InteropServices.InAttribute()] DNC_CONFIGURE_MODE mode, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pbstrConnectionName);
        
        /// <summary>
        /// Hands back a typed interface pointer, so no cast is needed, unlike GetInterface. The
        /// list object it returns is owned by its own runtime wrapper, which releases it when
        /// collected or when Marshal.ReleaseComObject is called.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IJHConnectionList ListConnections();
        
        /// <summary>
        /// Returns the enum value directly. The runtime turns the interface's out parameter into
        /// this return value and throws if the call fails, so a returned value is never an error
        /// code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern DNC_STATE GetState();
        
        /// <summary>
        /// Same BSTR argument as Connect but a separate dispatch id. The two are distinct
        /// operations on the COM side, and one cannot be replaced by the other without checking
        /// what each does there.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        public virtual extern void ConnectRequest([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
        
        /// <summary>
        /// Marked hidden in the type library, so it is left out of browsers and IntelliSense built
        /// from it but can still be called. The password travels as a plain BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void SetAccessMode([System.Runtime.InteropServices.InAttribute()] DNC_ACCESS_MODE accessMode, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrPassword);
        
        /// <summary>
        /// The BSTR result is copied into a managed string, and the runtime frees the native buffer
        /// afterwards.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetVersionComInterface();
        
        /// <summary>
        /// The two trailing arguments are typed object, marshaled as VARIANTs, and marked optional.
        /// A caller can omit them, in which case a missing-argument VARIANT is passed rather than
        /// an empty string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(12)]
        public virtual extern void ConnectRequest2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientGUID);
        
        /// <summary>
        /// Takes a connection object instead of a name. Any object passed must implement
        /// IJHConnection2, or marshaling it as that interface fails before the COM call starts.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        public virtual extern void ConnectRequest3([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] IJHConnection2 pIConnection, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientGUID);
        
        /// <summary>
        /// Takes an IJHConnection3. Because this class itself implements IJHConnection3, an
        /// instance of it, or of another connection object, can be passed here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(14)]
        public virtual extern void ConnectRequest4([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] IJHConnection3 pIConnection, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrClientGUID);
        
        /// <summary>
        /// Has no dispatch id, so it is reached only through the vtable interface. It returns an
        /// IJHConnection, which may need a cast to reach the newer connection interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IJHConnection Clone();
        
        /// <summary>
        /// Restricted in the type library. The custom marshaler turns the COM IEnumVARIANT into a
        /// managed IEnumerator, so each MoveNext pulls the next VARIANT from the COM enumerator.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(global::System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// A property getter with a parameter, which C# cannot show as a normal property;
        /// SpecialName marks it as an accessor, so it is called as a method here. It returns a
        /// property object for the selected enum value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IJHConnectionProperty get_ConnectionProperty([System.Runtime.InteropServices.InAttribute()] DNC_CONNECTION_PROPERTY conProp);
        
        /// <summary>
        /// Sets the CNC type and protocol as a pair. Whether this must happen before Connect is
        /// enforced only by the COM object; out-of-order calls surface as exceptions.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Configure([System.Runtime.InteropServices.InAttribute()] DNC_CNC_TYPE cncType, [System.Runtime.InteropServices.InAttribute()] DNC_PROTOCOL protocol);
        
        /// <summary>
        /// Getter half of the indexed propertyValue property. The value comes back as a VARIANT, so
        /// the managed type of the returned object depends on what the COM side stored for that
        /// key.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object get_propertyValue([System.Runtime.InteropServices.InAttribute()] DNC_CONNECTION_PROPERTY conProp);
        
        /// <summary>
        /// Setter half. The object is marshaled to a VARIANT by its runtime type: for example, a
        /// managed int becomes a 4-byte integer VARIANT and a string becomes a BSTR. Pass the type
        /// the property expects.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        public virtual extern void set_propertyValue([System.Runtime.InteropServices.InAttribute()] DNC_CONNECTION_PROPERTY conProp, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object pPropertyValue);
        
        /// <summary>
        /// The overwrite flag is an int, not a bool; the value is passed as is and read by the COM
        /// side. The password argument is an optional VARIANT and may be omitted.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairToProperties([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrKeysDir, [System.Runtime.InteropServices.InAttribute()] int mayOverwrite, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbstrPrivateKeyPassword);
        
        /// <summary>
        /// Takes the password as a required BSTR, where the previous method takes an optional
        /// VARIANT. It also takes a key name, so the caller must supply every argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairToPropertiesEx([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrKeysDir, [System.Runtime.InteropServices.InAttribute()] int mayOverwrite, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrPrivateKeyPassword, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrPrivateKeyName);
        
        /// <summary>
        /// Takes only the overwrite flag. The key locations and other inputs are those already held
        /// in the connection's properties, so set them through set_propertyValue first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GenerateKeyPairFromProperties([System.Runtime.InteropServices.InAttribute()] int mayOverwrite);
        
        /// <summary>
        /// No arguments and no return value. Any result is written into a connection property and
        /// read back through get_propertyValue.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GetHostKeyToProperty();
        
        /// <summary>
        /// No arguments: the key data come from the connection's properties, so they must already
        /// be present there when this is called.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RegisterKeyFromProperties();
    }
    
    /// <summary>
    /// Event companion for the machine connection: it names the same two event interfaces, so the
    /// same handlers can be attached here as on the connection class.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHMachineEvents2\0AlroNix._IJHMachineEvents2\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("AB41DF21-0C39-4D9E-A789-6EE01084BD9B")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class JHMachineInProcessEvents2Class : IEventObject, JHMachineInProcessEvents2, _DJHMachineEvents2_Event, _IJHMachineEvents2_Event {
        /// <summary>
        /// Receives another COM object as a raw IUnknown, so any runtime callable wrapper or
        /// COM-visible object can be passed; the type is checked only on the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Init([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)] object pIUnknownOfCncObject);
        
        /// <summary>
        /// The parameter has no In attribute, but a BSTR passed by value goes in only.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void PutConnectionName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string connectionName);
    }
    
    /// <summary>
    /// PLC object with its own pair of event interfaces, declared in the same NUL-separated form as
    /// the connection class, so handlers attach through the _Event interfaces with +=.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("DEAEB205-9C89-47D2-833E-039F830190FD")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHPlcEvents\0AlroNix._IJHPlcEvents\0\0")]
    public class JHPlcClass : IJHPlc, JHPlc, _DJHPlcEvents_Event, _IJHPlcEvents_Event {
        /// <summary>
        /// Both arrays are passed by reference but marked In only, so changes the COM side makes
        /// are not copied back into the caller's variables. System.Array is marshaled as a
        /// SAFEARRAY whose element type follows the managed array's element type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void SetPlcData([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrPlcString, [System.Runtime.InteropServices.InAttribute()] ref System.Array lPlcMarkers, [System.Runtime.InteropServices.InAttribute()] ref System.Array lPlcDWords);
    }
    
    /// <summary>
    /// Event companion for the PLC object. It exposes the same Init and PutConnectionName pair as
    /// the other event companions in this namespace.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4F71BFD9-C957-480E-830E-04C5EC4DAE22")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHPlcEvents\0AlroNix._IJHPlcEvents\0\0")]
    public class JHPlcEventsClass : IEventObject, JHPlcEvents, _DJHPlcEvents_Event, _IJHPlcEvents_Event {
        /// <summary>
        /// Takes the target COM object as an untyped IUnknown, as in the machine event companion.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Init([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)] object pIUnknownOfCncObject);
        
        /// <summary>
        /// Passes the name as a one-way BSTR, as in the machine event companion.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void PutConnectionName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string connectionName);
    }
    
    /// <summary>
    /// A single program position. Its only extra member comes from the logging interface; the
    /// position data are reached through IJHProgramPosition.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("D134ED57-29D7-4315-BF8C-5AA223CFC6FE")]
    public class JHProgramPositionClass : IJHProgramPosition, JHProgramPosition, IJHLoggingInternal {
        /// <summary>
        /// Hidden in the type library. It takes a connection name as a BSTR and returns nothing, so
        /// any result stays on the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void Output([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
    }
    
    /// <summary>
    /// Standard COM enumerator over program positions, implementing stdole.IEnumVARIANT, which is
    /// the interface the list's GetEnumerator marshaler wraps.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("25BDF036-1D9D-45E8-B01B-D0852B7BBAFE")]
    public class JHProgramPositionEnumClass : stdole.IEnumVARIANT, JHProgramPositionEnum {
        /// <summary>
        /// Fetches up to celt items. pceltFetched reports how many were actually returned. For
        /// example, asking for 5 with 2 left yields 2, and asking with none left yields 0. The
        /// array of results arrives through the single ref VARIANT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Next([System.Runtime.InteropServices.InAttribute()] uint celt, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object rgvar, out uint pceltFetched);
        
        /// <summary>
        /// Advances past celt items without returning them. Skipping beyond the end moves the
        /// enumerator to the end, and what is reported in that case is decided by the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Skip([System.Runtime.InteropServices.InAttribute()] uint celt);
        
        /// <summary>
        /// Moves back to the start, so the next Next call returns the first position again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Reset();
        
        /// <summary>
        /// Returns an independent enumerator at the same point. The custom marshaler wraps it as a
        /// managed IEnumerator, so the copy can advance separately from this one.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clone([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(global::System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))] out global::System.Collections.IEnumerator ppenum);
    }
    
    /// <summary>
    /// Collection of program positions. It implements IEnumerable, so foreach works directly on an
    /// instance.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4A39F167-B929-4F7E-A2E0-2890DEDA26CA")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class JHProgramPositionListClass : IJHProgramPositionList, JHProgramPositionList, IJHLoggingInternal, global::System.Collections.IEnumerable {
        /// <summary>
        /// Dispatch id -4 is the Automation id for a collection's enumerator. The custom marshaler
        /// wraps the returned IEnumVARIANT so that foreach receives each position as an object
        /// needing a cast.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(global::System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Same hidden logging entry as on a single position, taking a connection name as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void Output([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
    }
    
    /// <summary>
    /// Creates error entries and raises and removes them by handle. Its event interfaces allow
    /// handlers to be attached here.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHRemoteErrorEvents\0AlroNix._IJHRemoteErrorEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("57887C3F-FFD8-45FA-8197-6B473369AB8B")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class JHRemoteErrorClass : IJHRemoteError, JHRemoteError, _DJHRemoteErrorEvents_Event, IJHRemoteErrorInternal, _IJHRemoteErrorEvents_Event {
        /// <summary>
        /// Builds an entry object from a number, a class and a text. The result is typed as the
        /// coclass interface, so entry methods can be called without a cast.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern JHRemoteErrorEntry CreateEntry([System.Runtime.InteropServices.InAttribute()] int errorNumber, [System.Runtime.InteropServices.InAttribute()] DNC_ERROR_CLASS errorClass, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrErrorString);
        
        /// <summary>
        /// Takes the entry and a VARIANT flag and returns an int that is the only identifier the
        /// caller gets back. The flag is required here, while the entry's own Raise takes it as
        /// optional.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int _Raise([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHRemoteErrorEntry pParent, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbWithRemoveAck);
        
        /// <summary>
        /// Takes an int handle. The wrapper keeps no record of handles, so an unknown value is
        /// judged only by the COM object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void _Remove([System.Runtime.InteropServices.InAttribute()] int lHandle);
        
        /// <summary>
        /// Pairs an error handle with a yes/no answer. The bool is marshaled by the runtime's
        /// default rules for COM interface methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void _AcknowledgeRemoveRequest([System.Runtime.InteropServices.InAttribute()] int lRaisedErrorHandle, [System.Runtime.InteropServices.InAttribute()] bool bAllow);
    }
    
    /// <summary>
    /// A single remote error. It can raise and remove itself and answer a remove request without a
    /// handle, unlike the owning JHRemoteErrorClass methods.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("361CAB13-130E-448D-A48E-B5A81E7967F1")]
    public class JHRemoteErrorEntryClass : IJHRemoteErrorEntry, JHRemoteErrorEntry, IJHRemoteErrorEntryInternal, IJHLoggingInternal {
        /// <summary>
        /// The flag is optional here. Calling Raise with no argument passes a missing-argument
        /// VARIANT, so the COM side applies its own default.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(17)]
        public virtual extern void Raise([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object varbWithRemoveAck);
        
        /// <summary>
        /// Removes this entry with no argument. The entry object itself stands in for the handle
        /// that JHRemoteErrorClass._Remove needs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(18)]
        public virtual extern void Remove();
        
        /// <summary>
        /// The entry-level form of the acknowledge call: only the bool is passed, because the entry
        /// identifies itself.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void _AcknowledgeRemoveRequest([System.Runtime.InteropServices.InAttribute()] bool bAllow);
        
        /// <summary>
        /// Hidden logging member shared by the entry, list and position classes, taking a
        /// connection name as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void Output([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
    }
    
    /// <summary>
    /// Event companion for remote errors, with the same Init and PutConnectionName pair and the
    /// same event interfaces as JHRemoteErrorClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ComSourceInterfaces("AlroNix._DJHRemoteErrorEvents\0AlroNix._IJHRemoteErrorEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("EC5E42DD-8D58-41C0-9C28-F3876110BB28")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class JHRemoteErrorEventsClass : IEventObject, JHRemoteErrorEvents, _DJHRemoteErrorEvents_Event, _IJHRemoteErrorEvents_Event {
        /// <summary>
        /// Accepts the object to attach to as an untyped IUnknown.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Init([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)] object pIUnknownOfCncObject);
        
        /// <summary>
        /// Sends a connection name one way as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void PutConnectionName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string connectionName);
    }
    
    /// <summary>
    /// A single software version entry. Its data come through IJHSoftwareVersion, and the only
    /// extra member is the hidden logging call.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("CC67877E-F737-4F11-995C-48BC1A21A3CB")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class JHSoftwareVersionClass : IJHSoftwareVersion, JHSoftwareVersion, IJHLoggingInternal {
        /// <summary>
        /// Hidden logging entry taking a connection name as a BSTR, as on the other item classes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void Output([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
    }
    
    /// <summary>
    /// IEnumVARIANT over software versions, with the same Next, Skip, Reset and Clone contract as
    /// the program position enumerator.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("319BB74B-0C02-4787-BF6F-1FA63FD27FBB")]
    public class JHSoftwareVersionEnumClass : stdole.IEnumVARIANT, JHSoftwareVersionEnum {
        /// <summary>
        /// Returns at most celt VARIANTs through rgvar and reports the real count in pceltFetched.
        /// A count below celt means the end was reached.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Next([System.Runtime.InteropServices.InAttribute()] uint celt, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object rgvar, out uint pceltFetched);
        
        /// <summary>
        /// Skips celt versions; nothing is returned except success or an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Skip([System.Runtime.InteropServices.InAttribute()] uint celt);
        
        /// <summary>
        /// Rewinds so enumeration restarts from the first version.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Reset();
        
        /// <summary>
        /// Gives a second enumerator at the current point, wrapped as a managed IEnumerator by the
        /// custom marshaler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clone([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(global::System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))] out global::System.Collections.IEnumerator ppenum);
    }
    
    /// <summary>
    /// Collection of software versions. Like the position list, it implements IEnumerable so that
    /// foreach can walk it.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("C607E43A-2372-44B0-988F-F032A3751EA6")]
    public class JHSoftwareVersionListClass : IJHSoftwareVersionList, JHSoftwareVersionList, IJHLoggingInternal, global::System.Collections.IEnumerable {
        /// <summary>
        /// Uses the Automation enumerator id -4. The marshaler adapts the COM enumerator, so each
        /// item arrives as an object to cast to the version interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(global::System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Hidden logging member on the list, taking a connection name as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void Output([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrConnectionName);
    }
}
