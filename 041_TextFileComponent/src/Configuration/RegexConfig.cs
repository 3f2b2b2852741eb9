/*
 * Presents a flat DeviceConfig key/value store as a numbered list of regex entries. The
 * RegexConfig constructor creates entryCount RegexEntryConfig objects, each given the
 * DeviceConfig, the key template and its list position as Index. Entries keep no values of their
 * own: every property get or set formats a template key with Index and reads or writes the store
 * under that key. EntriesToSave collects the key names of the first entries so a caller knows
 * which keys to persist.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Predator.CNCService.Plugins;

namespace TextFileComponent.Configuration {
   public class RegexConfig {
      public List<RegexEntryConfig> Entries = new List<RegexEntryConfig>();
      DeviceConfig m_InternalConfig;

      /// <summary>
      /// Walks entries 0 to entryCount-1 and appends four keys for each; entryCount 2 with the
      /// default template gives ItemEnable0, Regex0, Sample0, Output0, ItemEnable1, Regex1,
      /// Sample1, Output1. An entryCount above Entries.Count throws from the list indexer.
      /// </summary>
      public List<string> EntriesToSave(uint entryCount) {
         List<string> ConfigElements = new List<string>();
         for ( int i = 0; i < entryCount; i++ ) {
            foreach ( var item in Entries[i].EntriesSaveSlots() ) {
               ConfigElements.Add( item );
            }
         }
         return ConfigElements;
      }

      /// <summary>
      /// entryCount defaults to 50, so a default instance holds entries with Index 0 to 49.
      /// </summary>
      public RegexConfig( ref DeviceConfig config, RegexTemplate keyTemplate, uint entryCount = 50 ) {
         m_InternalConfig = config;
         LoadDefaultItems( keyTemplate, entryCount );
      }

      private void LoadDefaultItems( RegexTemplate keyTemplate, uint entryCount = 50 ) {
         for ( uint i = 0; i < entryCount; i++ ) {
            Entries.Add( new RegexEntryConfig( ref m_InternalConfig, i, keyTemplate ) );
         }
      }

      /// <summary>
      /// Casts the uint to int for the list; the setter swaps the object in the slot, and the new
      /// entry keeps its own Index, so that Index decides the slot's keys.
      /// </summary>
      public RegexEntryConfig this[uint index] {
         get { return Entries[(int)index]; }
         set { Entries[(int)index] = value; }
      }
   }

   public class RegexEntryConfig {
      private DeviceConfig m_InternalConfig;
      public uint Index { get; set; }
      private RegexTemplate TagTemplate { get; set; }

      public List<string> EntriesSaveSlots() {
         var entries = new List<string>();
         entries.Add( string.Format( TagTemplate.EnabledKeyTemplate, Index ) );
         entries.Add( string.Format( TagTemplate.RegexKeyTemplate, Index ) );
         entries.Add( string.Format( TagTemplate.SampleKeyTemplate, Index ) );
         entries.Add( string.Format( TagTemplate.OutputKeyTemplate, Index ) );
         return entries;
      }

      public RegexEntryConfig( ref DeviceConfig config, uint index, RegexTemplate tagTemplate ) {
         m_InternalConfig = config;
         Index = index;
         TagTemplate = tagTemplate;
      }

      // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
      public event EventHandler EnabledChanged;
      public bool Enabled {
         get {
            // The key is rebuilt on each access, so changing Index sends all later reads and
            // writes to other keys.
            return m_InternalConfig.GetBool( string.Format( TagTemplate.EnabledKeyTemplate, Index ), false );
         }
         set {
            m_InternalConfig.SetBool( string.Format( TagTemplate.EnabledKeyTemplate, Index ), value );
            // Raised after every write, even when the new value equals the old one.
            EnabledChanged?.Invoke( this, EventArgs.Empty );
         }
      }

      public string Regex {
         get {
            return m_InternalConfig.GetString( string.Format( TagTemplate.RegexKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( TagTemplate.RegexKeyTemplate, Index ), value );
         }
      }

      public string Sample {
         get {
            return m_InternalConfig.GetString( string.Format( TagTemplate.SampleKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( TagTemplate.SampleKeyTemplate, Index ), value );
         }
      }

      public string Output {
         get {
            return m_InternalConfig.GetString( string.Format( TagTemplate.OutputKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( TagTemplate.OutputKeyTemplate, Index ), value );
         }
      }
   }

   /// <summary>
   /// Format strings whose {0} becomes the entry Index; the fields are public, so a caller can
   /// change key names before handing the template to RegexConfig.
   /// </summary>
   public class RegexTemplate {
      public string EnabledKeyTemplate = "ItemEnable{0}";    //Index
      public string RegexKeyTemplate = "Regex{0}";             //Index
      public string SampleKeyTemplate = "Sample{0}";           //Index
      public string OutputKeyTemplate = "Output{0}";           //Index
   }
}
