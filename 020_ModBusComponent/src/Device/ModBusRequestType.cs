/*
 * Names the tables a device read targets. The order differs from RequestType, so the numeric
 * values do not line up: RequestType.Coil is 3, while 3 here is InputRegister. Converting between
 * the two enums by cast therefore picks the wrong table, so the conversion has to go by name.
 */
using Modbus.Device;
using Modbus.Utility;

namespace ModBusComponent.Device
{
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType'
    public enum ModBusRequestType
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType'
	{
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.Coil'
        Coil,
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.Coil'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.Input'
        Input,
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.Input'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.HoldingRegister'
        /// <summary>
        /// The register members are the values passed to the register reads of IModBusDevice. Coil
        /// and Input match the bit tables, whose reads take no request type.
        /// </summary>
        HoldingRegister,
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.HoldingRegister'
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.InputRegister'
        InputRegister,
#pragma warning restore CS1591 // Missing XML comment for publicly visible type or member 'ModBusRequestType.InputRegister'
    }

}
