using System.Collections.Generic;

using Predator.CNCService.Plugins;

namespace FanucRobotComponent.Configuration
{
    /// <summary>
    /// Wraps a DeviceConfig with register entries numbered 1 through 20, and each entry reads and
    /// writes its own keys.
    /// </summary>
    public class RegisterConfiguration
    {
        private DeviceConfig m_InternalConfig;

        public List<RegisterEntry> Entries = new List<RegisterEntry>();

        public RegisterConfiguration( ref DeviceConfig config )
        {
            m_InternalConfig = config;

            LoadDefaultItems();
        }

        /// <summary>
        /// Load's the default items into the config for registers.
        /// </summary>
        /// <param name="entryCount">Number of entry points that should be loaded by default.</param>
        private void LoadDefaultItems( uint entryCount = 20 )
        {
            // Entry numbers start at 1, so this[0] returns the entry whose Index is 1 and whose
            // keys end in "1".
            for ( uint pos = 1; pos <= entryCount; pos++ )
                Entries.Add( new RegisterEntry( ref m_InternalConfig, pos ) );
        }

        /// <summary>
        /// Index's into the Entries and returns the entry at that index. The index is zero based! ie, index == 0 -> uses the internal index of 0.
        /// </summary>
        /// <param name="index">Index to look for. Zero based.</param>
        /// <returns>RegisterEntry located at index</returns>
        public RegisterEntry this[ uint index ]
        {
            get
            {
                return Entries[ (int)index ];
            }
            set
            {
                Entries[ (int)index ] = value;
            }
        }
    }
}
