/*
 * Builds lists of numbered entry sections for digital I/O bits, program overrides and macro
 * variables; each entry reads and writes keys formed by appending its index to a fixed key name. A
 * list constructor creates entryCount entries over one shared device configuration. Each list's
 * EntriesToSave rebuilds the same key names from KeyNames and a count, so the count given there
 * must match the one used at construction for every entry's keys to be saved. Apart from
 * VariableDefault, the entry objects hold no values, and each property goes to the configuration
 * on every access.
 */
using System.Collections.Generic;
using System.Linq;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>Digital inputs/outputs, numbered from 0: where each bit is read and the texts sent when it goes high or low.</summary>
    public class DigitalIOConfig
    {
        public List<DigitalIOEntryConfig> Entries = new List<DigitalIOEntryConfig>();

        /// <summary>
        /// Creates entries 0 to entryCount minus 1, and a count of 0 leaves Entries empty.
        /// </summary>
        public DigitalIOConfig(ref DeviceConfig config, uint entryCount)
        {
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new DigitalIOEntryConfig(config, i));
            }
        }

        /// <summary>
        /// The index is the entry number, which equals the list position because entries are added
        /// in order from 0. An index past the last entry throws ArgumentOutOfRangeException from
        /// the List.
        /// </summary>
        public DigitalIOEntryConfig this[uint index]
        {
            get { return Entries[(int)index]; }
        }

        /// <summary>
        /// Returns the keys grouped by entry: for entryCount 2 it gives the six keys from
        /// DigitalIOEnable0 to DigitalIOLow0, then the same six ending in 1, twelve keys in all.
        /// </summary>
        public static List<string> EntriesToSave(uint entryCount)
        {
            return Enumerable.Range(0, (int)entryCount).SelectMany(i => DigitalIOEntryConfig.KeyNames.Select(k => k + i)).ToList();
        }
    }

    /// <summary>Program names that override the machine's status while they run, numbered from 0.</summary>
    public class ProgramOverrideConfig
    {
        public List<ProgramOverrideEntryConfig> Entries = new List<ProgramOverrideEntryConfig>();

        /// <summary>
        /// Creates ten entries unless another count is passed. EntriesToSave has no default, so
        /// callers pass the count again.
        /// </summary>
        public ProgramOverrideConfig(ref DeviceConfig config, uint entryCount = 10)
        {
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new ProgramOverrideEntryConfig(config, i));
            }
        }

        public static List<string> EntriesToSave(uint entryCount)
        {
            return Enumerable.Range(0, (int)entryCount).SelectMany(i => ProgramOverrideEntryConfig.KeyNames.Select(k => k + i)).ToList();
        }
    }

    /// <summary>Macro variables to read, numbered from 0, with the texts sent when a value starts and ends.</summary>
    public class VariablesConfig : Interfaces.IVariableConfig
    {
        public List<MacroVariableEntryConfig> Entries = new List<MacroVariableEntryConfig>();

        public VariablesConfig(ref DeviceConfig config, uint entryCount)
        {
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new MacroVariableEntryConfig(config, i));
            }
        }

        /// <summary>
        /// Unlike the other two lists, this is an instance method, yet it uses only its argument
        /// and not Entries.Count.
        /// </summary>
        public List<string> EntriesToSave(uint entryCount)
        {
            return Enumerable.Range(0, (int)entryCount).SelectMany(i => MacroVariableEntryConfig.KeyNames.Select(k => k + i)).ToList();
        }
    }
}

namespace Predator.CNCService.Plugins.Standard_Configurations.Interfaces
{
    /// <summary>Marks a macro variable configuration.</summary>
    public interface IVariableConfig
    {
    }
}

namespace Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs
{
    public class DigitalIOEntryConfig : KeyedConfig
    {
        /// <summary>
        /// Holds one name per stored key. The property setters append Index to these same names, so
        /// the two must change together.
        /// </summary>
        internal static readonly string[] KeyNames = { "DigitalIOEnable", "DigitalIOAddress", "DigitalIOAddressType", "DigitalIOBitIndex", "DigitalIOHigh", "DigitalIOLow" };

        public DigitalIOEntryConfig(DeviceConfig config, uint index)
            : base(config)
        {
            Index = index;
        }

        public uint Index { get; private set; }

        /// <summary>
        /// Entry 3 reads "DigitalIOEnable3", and a missing key reads as false, so new entries start
        /// disabled.
        /// </summary>
        public bool Enabled { get { return GetBool("DigitalIOEnable" + Index); } set { SetBool("DigitalIOEnable" + Index, value); } }
        /// <summary>
        /// Reads 0 when the key is missing; the range passed to the configuration is 0 to
        /// uint.MaxValue.
        /// </summary>
        public uint Address { get { return GetUInt("DigitalIOAddress" + Index, 0); } set { SetUInt("DigitalIOAddress" + Index, value); } }
        /// <summary>The kind of address, one of the panel's AddressTypes (e.g. "Input", "Output").</summary>
        public string AddressType { get { return GetString("DigitalIOAddressType" + Index); } set { SetString("DigitalIOAddressType" + Index, value); } }
        /// <summary>The bit's name, "Bit 0" to "Bit 15".</summary>
        public string BitIndex { get { return m_InternalConfig.GetBitTextForWord("DigitalIOBitIndex" + Index, "Bit 0"); } set { m_InternalConfig.SetBitTextForWord("DigitalIOBitIndex" + Index, value); } }
        /// <summary>
        /// Read-only and keyed like BitIndex, so it needs no key of its own in KeyNames. The value
        /// is cast to byte.
        /// </summary>
        public byte BitIndexAsByte { get { return (byte)m_InternalConfig.GetBitIndexForWord("DigitalIOBitIndex" + Index); } }
        public string High { get { return GetString("DigitalIOHigh" + Index); } set { SetString("DigitalIOHigh" + Index, value); } }
        public string Low { get { return GetString("DigitalIOLow" + Index); } set { SetString("DigitalIOLow" + Index, value); } }
    }

    public class ProgramOverrideEntryConfig : KeyedConfig
    {
        /// <summary>
        /// Matches the five stored properties of ProgramOverrideEntryConfig, with the index
        /// appended, for example "ProgramOverrideName4" for entry 4.
        /// </summary>
        internal static readonly string[] KeyNames = { "ProgramOverrideEnable", "ProgramOverrideName", "ProgramOverrideStatus", "ProgramOverrideStart", "ProgramOverrideEnd" };

        public ProgramOverrideEntryConfig(DeviceConfig config, uint index)
            : base(config)
        {
            Index = index;
        }

        public uint Index { get; private set; }
        public bool Enabled { get { return GetBool("ProgramOverrideEnable" + Index); } set { SetBool("ProgramOverrideEnable" + Index, value); } }
        /// <summary>The program name that starts the override.</summary>
        public string Name { get { return GetString("ProgramOverrideName" + Index); } set { SetString("ProgramOverrideName" + Index, value); } }
        /// <summary>The status reported while the program runs (one of the panel's StatusItems).</summary>
        public string Status { get { return GetString("ProgramOverrideStatus" + Index); } set { SetString("ProgramOverrideStatus" + Index, value); } }
        public string Start { get { return GetString("ProgramOverrideStart" + Index); } set { SetString("ProgramOverrideStart" + Index, value); } }
        public string End { get { return GetString("ProgramOverrideEnd" + Index); } set { SetString("ProgramOverrideEnd" + Index, value); } }
    }

    public class MacroVariableEntryConfig : KeyedConfig
    {
        /// <summary>
        /// Four stored keys. VariableDefault has none, because it lives only on the entry object
        /// and is never written to the configuration.
        /// </summary>
        internal static readonly string[] KeyNames = { "MacroVariableEnable", "MacroVariable", "MacroVariableStart", "MacroVariableEnd" };

        public MacroVariableEntryConfig(DeviceConfig config, uint index)
            : base(config)
        {
            Index = index;
        }

        public uint Index { get; private set; }
        /// <summary>The variable number read when none is stored.</summary>
        public uint VariableDefault { get; set; }
        public bool Enabled { get { return GetBool("MacroVariableEnable" + Index); } set { SetBool("MacroVariableEnable" + Index, value); } }
        /// <summary>
        /// When "MacroVariable" plus Index is missing, the getter returns VariableDefault, which is
        /// 0 until set. A default must therefore be assigned before the first read for it to take
        /// effect.
        /// </summary>
        public uint Variable { get { return GetUInt("MacroVariable" + Index, VariableDefault); } set { SetUInt("MacroVariable" + Index, value); } }
        public string Start { get { return GetString("MacroVariableStart" + Index); } set { SetString("MacroVariableStart" + Index, value); } }
        public string End { get { return GetString("MacroVariableEnd" + Index); } set { SetString("MacroVariableEnd" + Index, value); } }
    }
}
