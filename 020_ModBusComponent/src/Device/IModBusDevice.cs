/*
 * Declares the device contract the component talks through: open a connection, read bits or
 * registers decoded in several layouts, close the connection, and raise two logging events. Bit
 * reads take only an address. Register reads also take a ModBusRequestType that picks the table to
 * read from. Each read returns either a nullable value or a result type, so callers must be ready
 * for a missing value.
 */
using Modbus.Device;
using System;

namespace ModBusComponent.Device
{
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice'
    interface IModBusDevice
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice'
	{
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.UnderlyingTraceError'
        /// <summary>
        /// Trace output and error output arrive through separate events carrying LogEventArgs, so a
        /// listener can subscribe to either one alone.
        /// </summary>
        event EventHandler<LogEventArgs> UnderlyingTraceError;
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.UnderlyingTraceError'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.UnderlyingLogError'
        event EventHandler<LogEventArgs> UnderlyingLogError;
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.UnderlyingLogError'

#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.Connect(string, int, uint, bool, Nullable<byte>)'
        /// <summary>
        /// Only hostname is required. The defaults are port 502 (the usual Modbus TCP port), a
        /// 60-second timeout, oddAddressing off and a null unitID.
        /// </summary>
        bool Connect(string hostname, int port = 502, uint timeoutInSeconds = 60, bool oddAddressing = false, byte? unitID = null);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.Connect(string, int, uint, bool, Nullable<byte>)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.Disconnect()'
        bool Disconnect();
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.Disconnect()'

#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadCoil(ushort)'
        /// <summary>
        /// Bit reads return bool? and take no request type, unlike the register reads below.
        /// </summary>
        bool? ReadCoil(ushort address);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadCoil(ushort)'

#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadInput(ushort)'
        bool? ReadInput(ushort address);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadInput(ushort)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleWord(ushort, ModBusRequestType)'
        /// <summary>
        /// Register reads take the request type, so one decoder can read holding or input
        /// registers. The word and double-word reads return result types instead of nullables.
        /// </summary>
        DoubleWordReadResult ReadDoubleWord(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleWord(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadStringHL(ushort, ModBusRequestType)'
        /// <summary>
        /// The HL and LH variants share a signature, so choosing the wrong one still compiles; only
        /// the suffix selects the layout.
        /// </summary>
        string ReadStringHL(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadStringHL(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadStringLH(ushort, ModBusRequestType)'
        string ReadStringLH(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadStringLH(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadHighByte(ushort, ModBusRequestType)'
        /// <summary>
        /// The high-byte and low-byte reads both return byte?.
        /// </summary>
        byte? ReadHighByte(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadHighByte(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadLowByte(ushort, ModBusRequestType)'
        byte? ReadLowByte(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadLowByte(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatHL(ushort, ModBusRequestType)'
        /// <summary>
        /// The four float variants cover HL and LH, each with a Reverse form, and all return
        /// float?.
        /// </summary>
        float? ReadFloatHL(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatHL(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatHLReverse(ushort, ModBusRequestType)'
        float? ReadFloatHLReverse(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatHLReverse(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatLH(ushort, ModBusRequestType)'
        float? ReadFloatLH(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatLH(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatLHReverse(ushort, ModBusRequestType)'
        float? ReadFloatLHReverse(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadFloatLHReverse(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadWord(ushort, ModBusRequestType)'
        WordReadResult ReadWord(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadWord(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleHL(ushort, ModBusRequestType)'
        /// <summary>
        /// Double reads come in HL and LH forms, both returning double?.
        /// </summary>
        double? ReadDoubleHL(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleHL(ushort, ModBusRequestType)'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleLH(ushort, ModBusRequestType)'
        double? ReadDoubleLH(ushort address, ModBusRequestType requestType);
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'IModBusDevice.ReadDoubleLH(ushort, ModBusRequestType)'
    }
}
