/*
 * Presents the status codes of one device as twenty string properties, one for each pairing of
 * five controller modes (Auto, Manual, MDI, SemiAuto, FeedHold) with four execution states (Ready,
 * Active, Interrupted, Stopped). No values are cached in the class. Each getter asks the stored
 * DeviceConfig for its key through GetString, passing a fallback code. Each setter passes the new
 * value to SetString under the same key. Properties do not depend on one another, so they may be
 * read or written in any order.
 */
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.Policies;

namespace MTConnectComponent.Versions.Version1_2
{
	#region GridConfig Class
	/// <summary>
	/// The status codes stored in the device configuration for each
	/// combination of controller mode and execution state.
	/// </summary>
	public class GridConfig
	{
		#region Member Variables
		/// <summary>
		/// A reference to the internal DeviceConfig object being manipulated.
		/// </summary>
		private readonly DeviceConfig m_InternalConfig;

		/// <summary>
		/// Names of the configuration keys.
		/// </summary>
		private static class Keys
		{
			#region Public Constants
			/// <summary>
			/// Key strings are the mode name then the state name, matching the property names;
			/// stored data is located by these strings, so changing one moves its cell to a
			/// different key.
			/// </summary>
			public const string AutoReadyKey = "AutoReady";
			public const string AutoActiveKey = "AutoActive";
			public const string AutoInterruptedKey = "AutoInterrupted";
			public const string AutoStoppedKey = "AutoStopped";
			public const string ManualReadyKey = "ManualReady";
			public const string ManualActiveKey = "ManualActive";
			public const string ManualInterruptedKey = "ManualInterrupted";
			public const string ManualStoppedKey = "ManualStopped";
			public const string MDIReadyKey = "MDIReady";
			public const string MDIActiveKey = "MDIActive";
			public const string MDIInterruptedKey = "MDIInterrupted";
			public const string MDIStoppedKey = "MDIStopped";
			public const string SemiAutoReadyKey = "SemiAutoReady";
			public const string SemiAutoActiveKey = "SemiAutoActive";
			public const string SemiAutoInterruptedKey = "SemiAutoInterrupted";
			public const string SemiAutoStoppedKey = "SemiAutoStopped";
			public const string FeedHoldReadyKey = "FeedHoldReady";
			public const string FeedHoldActiveKey = "FeedHoldActive";
			public const string FeedHoldInterruptedKey = "FeedHoldInterrupted";
			public const string FeedHoldStoppedKey = "FeedHoldStopped";
			#endregion // End Public Constants
		}
		#endregion // End Member Variables

		#region Constructors
		/// <summary>
		/// Define a new grid config on top of an existing configuration object.
		/// </summary>
		/// <param name="config">The configuration object to manage as a grid config</param>
		public GridConfig(ref DeviceConfig config)
		{
			// Only the reference is kept; nothing is read here, so fallbacks are supplied on each
			// property read.
			m_InternalConfig = config;
		}
		#endregion // End Constructors

		#region Accessors
		public string AutoReady
		{
			// Ready falls back to CE for Auto, Manual and SemiAuto, and to SS for MDI.
			get { return m_InternalConfig.GetString(Keys.AutoReadyKey, "CE"); }
			// No validation: whatever string is assigned goes to SetString as given.
			set { m_InternalConfig.SetString(Keys.AutoReadyKey, value); }
		}

		public string ManualReady
		{
			get { return m_InternalConfig.GetString(Keys.ManualReadyKey, "CE"); }
			set { m_InternalConfig.SetString(Keys.ManualReadyKey, value); }
		}

		public string MDIReady
		{
			get { return m_InternalConfig.GetString(Keys.MDIReadyKey, "SS"); }
			set { m_InternalConfig.SetString(Keys.MDIReadyKey, value); }
		}

		public string SemiAutoReady
		{
			get { return m_InternalConfig.GetString(Keys.SemiAutoReadyKey, "CE"); }
			set { m_InternalConfig.SetString(Keys.SemiAutoReadyKey, value); }
		}

		/// <summary>
		/// The FeedHold row uses one fallback code, MSFH, for all four states instead of the
		/// per-state codes the other modes use.
		/// </summary>
		public string FeedHoldReady
		{
			get { return m_InternalConfig.GetString(Keys.FeedHoldReadyKey, "MSFH"); }
			set { m_InternalConfig.SetString(Keys.FeedHoldReadyKey, value); }
		}

		/// <summary>
		/// Active falls back to CS for Auto, Manual and SemiAuto; MDI again uses SS, the same
		/// fallback as its Ready cell.
		/// </summary>
		public string AutoActive
		{
			get { return m_InternalConfig.GetString(Keys.AutoActiveKey, "CS"); }
			set { m_InternalConfig.SetString(Keys.AutoActiveKey, value); }
		}

		public string ManualActive
		{
			get { return m_InternalConfig.GetString(Keys.ManualActiveKey, "CS"); }
			set { m_InternalConfig.SetString(Keys.ManualActiveKey, value); }
		}

		public string MDIActive
		{
			get { return m_InternalConfig.GetString(Keys.MDIActiveKey, "SS"); }
			set { m_InternalConfig.SetString(Keys.MDIActiveKey, value); }
		}

		public string SemiAutoActive
		{
			get { return m_InternalConfig.GetString(Keys.SemiAutoActiveKey, "CS"); }
			set { m_InternalConfig.SetString(Keys.SemiAutoActiveKey, value); }
		}

		public string FeedHoldActive
		{
			get { return m_InternalConfig.GetString(Keys.FeedHoldActiveKey, "MSFH"); }
			set { m_InternalConfig.SetString(Keys.FeedHoldActiveKey, value); }
		}

		/// <summary>
		/// Interrupted falls back to MSIT in every mode except FeedHold, whose cell keeps MSFH.
		/// </summary>
		public string AutoInterrupted
		{
			get { return m_InternalConfig.GetString(Keys.AutoInterruptedKey, "MSIT"); }
			set { m_InternalConfig.SetString(Keys.AutoInterruptedKey, value); }
		}

		public string ManualInterrupted
		{
			get { return m_InternalConfig.GetString(Keys.ManualInterruptedKey, "MSIT"); }
			set { m_InternalConfig.SetString(Keys.ManualInterruptedKey, value); }
		}

		public string MDIInterrupted
		{
			get { return m_InternalConfig.GetString(Keys.MDIInterruptedKey, "MSIT"); }
			set { m_InternalConfig.SetString(Keys.MDIInterruptedKey, value); }
		}

		public string SemiAutoInterrupted
		{
			get { return m_InternalConfig.GetString(Keys.SemiAutoInterruptedKey, "MSIT"); }
			set { m_InternalConfig.SetString(Keys.SemiAutoInterruptedKey, value); }
		}

		public string FeedHoldInterrupted
		{
			get { return m_InternalConfig.GetString(Keys.FeedHoldInterruptedKey, "MSFH"); }
			set { m_InternalConfig.SetString(Keys.FeedHoldInterruptedKey, value); }
		}

		/// <summary>
		/// Stopped falls back to MSOS in every mode except FeedHold.
		/// </summary>
		public string AutoStopped
		{
			get { return m_InternalConfig.GetString(Keys.AutoStoppedKey, "MSOS"); }
			set { m_InternalConfig.SetString(Keys.AutoStoppedKey, value); }
		}

		public string ManualStopped
		{
			get { return m_InternalConfig.GetString(Keys.ManualStoppedKey, "MSOS"); }
			set { m_InternalConfig.SetString(Keys.ManualStoppedKey, value); }
		}

		public string MDIStopped
		{
			get { return m_InternalConfig.GetString(Keys.MDIStoppedKey, "MSOS"); }
			set { m_InternalConfig.SetString(Keys.MDIStoppedKey, value); }
		}

		public string SemiAutoStopped
		{
			get { return m_InternalConfig.GetString(Keys.SemiAutoStoppedKey, "MSOS"); }
			set { m_InternalConfig.SetString(Keys.SemiAutoStoppedKey, value); }
		}

		/// <summary>
		/// Last cell of the FeedHold row; like its other three cells it falls back to MSFH rather
		/// than the MSOS that Stopped uses elsewhere.
		/// </summary>
		public string FeedHoldStopped
		{
			get { return m_InternalConfig.GetString(Keys.FeedHoldStoppedKey, "MSFH"); }
			set { m_InternalConfig.SetString(Keys.FeedHoldStoppedKey, value); }
		}

		#endregion
	}
	#endregion // End GridConfig Class
}
