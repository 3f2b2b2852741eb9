// Stand-in for the monitoring host's device settings store (the host is not part of this repository).
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Predator.CNCService.Plugins
{
    /// <summary>
    /// One device's settings: a few fixed header fields and a set of string keys. Typed getters parse the
    /// stored text and fall back to the default when a key is missing, does not parse or lies outside
    /// the given range. The host keeps it as an XML file (Load/Save).
    /// </summary>
    public class DeviceConfig : ICloneable
    {
        private Dictionary<string, string> m_Entries = new Dictionary<string, string>();

        public string DeviceName { get; set; }
        public string Protocol { get; set; }
        public string ProtocolVersion { get; set; }
        public string ProtocolDllPath { get; set; }
        public int PredatorPort { get; set; }
        public string PredatorAddress { get; set; }
        public string LogPath { get; set; }
        public bool PerMachineLoggingEnabled { get; set; }
        public bool AdvancedMachineConnection { get; set; }
        public bool Disabled { get; set; }

        public DeviceConfig()
        {
            DeviceName = string.Empty;
        }

        /// <summary>Raw text of a key; null when the key is not stored.</summary>
        public string this[string key]
        {
            get
            {
                string value;
                return m_Entries.TryGetValue(key, out value) ? value : null;
            }
            set { m_Entries[key] = value; }
        }

        /// <summary>The stored keys. Adding a key stores it with an empty value; removing one removes its value.</summary>
        public ICollection<string> Keys
        {
            get { return new KeyCollection(m_Entries); }
        }

        private sealed class KeyCollection : Collection<string>
        {
            private readonly Dictionary<string, string> m_Entries;

            public KeyCollection(Dictionary<string, string> entries)
                : base(entries.Keys.ToList())
            {
                m_Entries = entries;
            }

            protected override void InsertItem(int index, string key)
            {
                if (!m_Entries.ContainsKey(key))
                {
                    m_Entries[key] = string.Empty;
                    base.InsertItem(index, key);
                }
            }

            protected override void RemoveItem(int index)
            {
                m_Entries.Remove(this[index]);
                base.RemoveItem(index);
            }
        }

        public string GetString(string key, string defaultValue)
        {
            return this[key] ?? defaultValue;
        }

        public void SetString(string key, string value)
        {
            this[key] = value;
        }

        public bool GetBool(string key, bool defaultValue)
        {
            bool value;
            return bool.TryParse(this[key], out value) ? value : defaultValue;
        }

        public void SetBool(string key, bool value)
        {
            this[key] = value.ToString();
        }

        public int GetInt(string key, int defaultValue, int minimum, int maximum)
        {
            return (int)GetInRange(key, defaultValue, minimum, maximum);
        }

        public void SetInt(string key, int value)
        {
            this[key] = value.ToString(CultureInfo.InvariantCulture);
        }

        public uint GetUInt(string key, uint defaultValue)
        {
            return GetUInt(key, defaultValue, uint.MinValue, uint.MaxValue);
        }

        public uint GetUInt(string key, uint defaultValue, uint minimum, uint maximum)
        {
            return (uint)GetInRange(key, defaultValue, minimum, maximum);
        }

        public void SetUInt(string key, uint value)
        {
            this[key] = value.ToString(CultureInfo.InvariantCulture);
        }

        public ushort GetUShort(string key, ushort defaultValue, ushort minimum, ushort maximum)
        {
            return (ushort)GetInRange(key, defaultValue, minimum, maximum);
        }

        public void SetUShort(string key, ushort value)
        {
            this[key] = value.ToString(CultureInfo.InvariantCulture);
        }

        public byte GetByte(string key, byte defaultValue, byte minimum, byte maximum)
        {
            return (byte)GetInRange(key, defaultValue, minimum, maximum);
        }

        public void SetByte(string key, byte value)
        {
            this[key] = value.ToString(CultureInfo.InvariantCulture);
        }

        private long GetInRange(string key, long defaultValue, long minimum, long maximum)
        {
            long value;
            if (!long.TryParse(this[key], NumberStyles.Integer, CultureInfo.InvariantCulture, out value))
            {
                return defaultValue;
            }
            return (value < minimum || value > maximum) ? defaultValue : value;
        }

        /// <summary>
        /// A value stored so that it does not read as plain text in the file: the text's bytes mixed with
        /// the bytes of <paramref name="encoding"/>, then Base64.
        /// </summary>
        public string GetEncodedString(string key, string encoding, string defaultValue)
        {
            string stored = this[key];
            if (stored == null)
            {
                return defaultValue;
            }
            try
            {
                return Encoding.UTF8.GetString(Mix(Convert.FromBase64String(stored), encoding));
            }
            catch (FormatException)
            {
                return defaultValue;
            }
        }

        public void SetEncodedString(string key, string encoding, string value)
        {
            this[key] = Convert.ToBase64String(Mix(Encoding.UTF8.GetBytes(value ?? string.Empty), encoding));
        }

        private static byte[] Mix(byte[] data, string encoding)
        {
            byte[] keyBytes = Encoding.UTF8.GetBytes(string.IsNullOrEmpty(encoding) ? " " : encoding);
            var result = new byte[data.Length];
            for (int i = 0; i < data.Length; i++)
            {
                result[i] = (byte)(data[i] ^ keyBytes[i % keyBytes.Length]);
            }
            return result;
        }

        /// <summary>The name of a bit in a 16-bit word, "Bit 0" to "Bit 15".</summary>
        public string GetBitTextForWord(string key, string defaultValue)
        {
            string value = this[key];
            return (value != null && BitIndexOf(value) >= 0) ? value : defaultValue;
        }

        public void SetBitTextForWord(string key, string value)
        {
            this[key] = value;
        }

        /// <summary>The index of the stored bit name, 0 when none is stored.</summary>
        public int GetBitIndexForWord(string key)
        {
            return Math.Max(0, BitIndexOf(this[key]));
        }

        private static int BitIndexOf(string text)
        {
            Match match = Regex.Match(text ?? string.Empty, @"^\s*Bit\s*(\d+)\s*$", RegexOptions.IgnoreCase);
            int index;
            if (!match.Success || !int.TryParse(match.Groups[1].Value, out index) || index > 15)
            {
                return -1;
            }
            return index;
        }

        public object Clone()
        {
            var copy = (DeviceConfig)MemberwiseClone();
            copy.m_Entries = new Dictionary<string, string>(m_Entries);
            return copy;
        }

        /// <summary>Reads a settings file written by <see cref="Save"/>.</summary>
        public static DeviceConfig Load(string path)
        {
            XElement root = XDocument.Load(path).Root;
            var config = new DeviceConfig
            {
                DeviceName = (string)root.Attribute("DeviceName") ?? string.Empty,
                Protocol = (string)root.Attribute("Protocol"),
                ProtocolVersion = (string)root.Attribute("ProtocolVersion"),
                ProtocolDllPath = (string)root.Attribute("ProtocolDllPath"),
                PredatorPort = (int?)root.Attribute("PredatorPort") ?? 0,
                PredatorAddress = (string)root.Attribute("PredatorAddress"),
                LogPath = (string)root.Attribute("LogPath"),
                PerMachineLoggingEnabled = (bool?)root.Attribute("PerMachineLoggingEnabled") ?? false,
                AdvancedMachineConnection = (bool?)root.Attribute("AdvancedMachineConnection") ?? false,
                Disabled = (bool?)root.Attribute("Disabled") ?? false,
            };
            foreach (XElement entry in root.Elements("Entry"))
            {
                config[(string)entry.Attribute("Key")] = entry.Value;
            }
            return config;
        }

        public void Save(string path)
        {
            var root = new XElement("DeviceConfig",
                new XAttribute("DeviceName", DeviceName ?? string.Empty),
                new XAttribute("PredatorPort", PredatorPort),
                new XAttribute("PerMachineLoggingEnabled", PerMachineLoggingEnabled),
                new XAttribute("AdvancedMachineConnection", AdvancedMachineConnection),
                new XAttribute("Disabled", Disabled));
            AddIfSet(root, "Protocol", Protocol);
            AddIfSet(root, "ProtocolVersion", ProtocolVersion);
            AddIfSet(root, "ProtocolDllPath", ProtocolDllPath);
            AddIfSet(root, "PredatorAddress", PredatorAddress);
            AddIfSet(root, "LogPath", LogPath);
            foreach (KeyValuePair<string, string> entry in m_Entries.OrderBy(e => e.Key, StringComparer.Ordinal))
            {
                root.Add(new XElement("Entry", new XAttribute("Key", entry.Key), entry.Value ?? string.Empty));
            }
            new XDocument(root).Save(path);
        }

        private static void AddIfSet(XElement root, string name, string value)
        {
            if (value != null)
            {
                root.Add(new XAttribute(name, value));
            }
        }
    }
}
