/*
 * Stores numbered threshold entries in a flat DeviceConfig, each entry made of an enable flag,
 * regex, sample, output and an unsigned delta percentage. RegexThresholdConfig creates entryCount
 * RegexThresholdEntryConfig objects up front, passing each the DeviceConfig, the template and its
 * position as Index. Every property formats its template key with Index and goes straight to the
 * store, so entries hold no values themselves. EntriesToSave lists the keys of the first entries
 * for persisting.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Predator.CNCService.Plugins;

namespace TextFileComponent.Configuration {
   public class RegexThresholdConfig {
      public List<RegexThresholdEntryConfig> Entries = new List<RegexThresholdEntryConfig>();
      DeviceConfig m_InternalConfig;

      /// <summary>
      /// Five keys per entry in the order enabled, regex, sample, output, delta percent; entryCount
      /// 1 with the default template gives ThresholdTagEnable0, ThresholdTag0, ThresholdSample0,
      /// ThresholdOutput0, ThresholdDeltaPercent0. entryCount must not exceed Entries.Count or the
      /// list indexer throws.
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
      /// Defaults to 50 entries, Index 0 to 49. With the default templates none of these keys
      /// equals one of RegexConfig's default keys.
      /// </summary>
      public RegexThresholdConfig( ref DeviceConfig config, RegexThresholdTemplate keyTemplate, uint entryCount = 50 ) {
         m_InternalConfig = config;
         LoadDefaultItems( keyTemplate, entryCount );
      }

      private void LoadDefaultItems( RegexThresholdTemplate keyTemplate, uint entryCount = 50 ) {
         for ( uint i = 0; i < entryCount; i++ ) {
            Entries.Add( new RegexThresholdEntryConfig( ref m_InternalConfig, i, keyTemplate ) );
         }
      }

      /// <summary>
      /// Setting a slot stores the given object as is; its own Index and template decide which keys
      /// it reads and writes.
      /// </summary>
      public RegexThresholdEntryConfig this[uint index] {
         get { return Entries[(int)index]; }
         set { Entries[(int)index] = value; }
      }
   }

   public class RegexThresholdEntryConfig {
      private DeviceConfig m_InternalConfig;
      private RegexThresholdTemplate Template { get; set; }
      public uint Index { get; set; }

      public List<string> EntriesSaveSlots() {
         var entries = new List<string>();
         entries.Add( string.Format( Template.EnabledKeyTemplate, Index ) );
         entries.Add( string.Format( Template.RegexKeyTemplate, Index ) );
         entries.Add( string.Format( Template.SampleKeyTemplate, Index ) );
         entries.Add( string.Format( Template.OutputKeyTemplate, Index ) );
         entries.Add( string.Format( Template.ThresholdDeltaPercentKeyTemplate, Index ) );
         return entries;
      }

      public RegexThresholdEntryConfig( ref DeviceConfig config, uint index, RegexThresholdTemplate tagTemplate ) {
         m_InternalConfig = config;
         Index = index;
         Template = tagTemplate;
      }

      // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
      public event EventHandler EnabledChanged;
      public bool Enabled {
         get {
            // Template and Index are read on every call, so two entries with the same Index and
            // template read and write the same stored values.
            return m_InternalConfig.GetBool( string.Format( Template.EnabledKeyTemplate, Index ), false );
         }
         set {
            m_InternalConfig.SetBool( string.Format( Template.EnabledKeyTemplate, Index ), value );
            // Raised after each write, whether or not the value changed.
            EnabledChanged?.Invoke( this, EventArgs.Empty );
         }
      }

      public string Regex {
         get {
            return m_InternalConfig.GetString( string.Format( Template.RegexKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( Template.RegexKeyTemplate, Index ), value );
         }
      }

      public string Sample {
         get {
            return m_InternalConfig.GetString( string.Format( Template.SampleKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( Template.SampleKeyTemplate, Index ), value );
         }
      }

      public string Output {
         get {
            return m_InternalConfig.GetString( string.Format( Template.OutputKeyTemplate, Index ), string.Empty );
         }
         set {
            m_InternalConfig.SetString( string.Format( Template.OutputKeyTemplate, Index ), value );
         }
      }

      public uint ThresholdDeltaPercent {
         get {
            // Nothing here limits the value to 0-100; the setter writes any uint as given.
            return m_InternalConfig.GetUInt( string.Format( Template.ThresholdDeltaPercentKeyTemplate, Index ), 0, 0, uint.MaxValue );
         }
         set {
            m_InternalConfig.SetUInt( string.Format( Template.ThresholdDeltaPercentKeyTemplate, Index ), value );
         }
      }
   }

   /// <summary>
   /// Each {0} is replaced with the entry Index, e.g. Index 12 gives ThresholdDeltaPercent12.
   /// </summary>
   public class RegexThresholdTemplate {
      public string EnabledKeyTemplate = "ThresholdTagEnable{0}";			//Index
      public string RegexKeyTemplate = "ThresholdTag{0}";             //Index
      public string SampleKeyTemplate = "ThresholdSample{0}";           //Index
      public string OutputKeyTemplate = "ThresholdOutput{0}";           //Index
      public string ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}";  //Index
   }
}
