/*
 * Builds a list of settings views, one for each index from 1 to entryCount, each given the same
 * device config and request type. A zero-based indexer exposes the list.
 */
using Predator.CNCService.Plugins;
using System.Collections.Generic;

namespace ModBusComponent.Configuration
{
	public class EntryConfig
	{
		private DeviceConfig m_InternalConfig;
		private RequestType m_RequestType;

		public List<ModBusEntryConfig> Entries = new List<ModBusEntryConfig>();

		public EntryConfig(ref DeviceConfig config, RequestType requestType, uint entryCount)
		{
			m_InternalConfig = config;
			m_RequestType = requestType;
			LoadDefaultItems(entryCount);
		}

		private void LoadDefaultItems(uint entryCount = 50)
		{
			for (uint i = 1; i <= entryCount; i++)
			{
				Entries.Add(new ModBusEntryConfig(ref m_InternalConfig, m_RequestType, i));
			}
		}
		public ModBusEntryConfig this[uint index]
		{
			// Index 0 returns the entry whose Index is 1, so an entryCount of 3 fills positions 0
			// to 2 with Index 1 to 3.
			get { return this.Entries[(int)index]; }
			set { this.Entries[(int)index] = value; }
		}
	}

}
