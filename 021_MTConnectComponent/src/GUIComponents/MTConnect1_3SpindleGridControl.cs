/*
 * Edits one spindle's GridConfig as a grid of text boxes, one per pairing of controller mode
 * (Auto, Manual, MDI, Semi Auto, Edit, Single Block) and execution state (Ready, Active,
 * Interrupted, Stopped, Feed Hold, Program Stopped, Program Completed, Program Optional Stop),
 * plus an optional spindle-name box. A caller passes a config to Bind, which drops any earlier
 * bindings, copies the config's strings into the boxes, and then two-way binds each box's Text to
 * the property of the same name. Edits flow back into the config as they are typed. Box changes
 * and spindle-name key presses raise SettingsChanged through the OnSettingsChanged path.
 * ShowSpindleName and ControllerModeMissing only change visibility and enabled state; they never
 * touch bindings or values.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using MTConnectComponent.Versions.Version1_3;

namespace MTConnectComponent.GUIComponents
{
	public partial class MTConnect1_3SpindleGridControl : UserControl
	{
		/// <summary>
		/// Holds the last value given to ShowSpindleName. The getter reads this field rather than
		/// the controls' Visible, because Control.Visible reads false whenever a parent is hidden.
		/// </summary>
		private bool m_ShowSpindleName;

		public MTConnect1_3SpindleGridControl()
		{
			// Every other member works on the designer-created boxes, so nothing else may run
			// before this call has built them.
			InitializeComponent();
		}

		/// <summary>
		/// Custom accessors forward subscriptions to the private m_SettingsChanged field. Only this
		/// class can raise the event, and it does so through OnSettingsChanged.
		/// </summary>
		public event EventHandler SettingsChanged
		{
			add { m_SettingsChanged += value; }
			remove { m_SettingsChanged -= value; }
		}

		/// <summary>
		/// Public so that outside code can raise the event too. With no subscribers it does
		/// nothing, and each call sends a new, empty EventArgs with this control as sender.
		/// </summary>
		public void OnSettingsChanged()
		{
			if (m_SettingsChanged != null) m_SettingsChanged(this, new EventArgs());
		}

		private void UpdateSpindleNameVisibility(bool visible)
		{
			// One chained assignment sets the label's and the text box's Visible and the stored
			// flag to the same value. Hiding the name therefore hides both controls together and
			// leaves the text and its binding in place.
			m_ShowSpindleName = SpindleNameLabel.Visible = SpindleNameTextBox.Visible = visible;
		}

		/// <summary>
		/// Determines whether to show an editable box for spindle name
		/// </summary>
		[DefaultValue(false)]
		[Category("Predator Elements")]
		public bool ShowSpindleName
		{
			// Returns the flag set through the setter, which is false until the setter is first
			// called.
			get { return m_ShowSpindleName; }
			set { UpdateSpindleNameVisibility(value); }
		}

		/// <summary>
		/// Stored separately so that the getter reports what was set, whatever the boxes' current
		/// Enabled state is.
		/// </summary>
		private bool m_ControllerModeMissing;
		/// <summary>
		/// Backing delegate for SettingsChanged; it stays null until someone subscribes, which is
		/// why OnSettingsChanged checks it.
		/// </summary>
		private event EventHandler m_SettingsChanged;

		[Category("Predator Elements")]
		[DefaultValue(false)]
		public bool ControllerModeMissing
		{
			get { return m_ControllerModeMissing; }
			set
			{
				// The flag is stored before the boxes are updated, so the getter already reports
				// the new value while the loop runs.
				m_ControllerModeMissing = value;
				UpdateControllerModeMissing(value);
			}
		}

		private void UpdateControllerModeMissing(bool value)
		{
			// The list holds all 40 non-Auto boxes: five modes by eight states. The Auto column
			// and the spindle-name box are left out, so with this set to true only the Auto column
			// and the name remain editable. The list is rebuilt on every call, so a box added to
			// the grid is affected only if it is also added here.
			foreach (Control modeControl in new List<Control>
			                                	{
			                                		ManualReadyTextBox,
			                                		MDIReadyTextBox,
			                                		SemiAutoReadyTextBox,
			                                		EditReadyTextBox,
			                                		SingleBlockReadyTextBox,
			                                		ManualActiveTextBox,
			                                		MDIActiveTextBox,
			                                		SemiAutoActiveTextBox,
			                                		EditActiveTextBox,
			                                		SingleBlockActiveTextBox,
			                                		ManualInterruptedTextBox,
			                                		MDIInterruptedTextBox,
			                                		SemiAutoInterruptedTextBox,
			                                		EditInterruptedTextBox,
			                                		SingleBlockInterruptedTextBox,
			                                		ManualStoppedTextBox,
			                                		MDIStoppedTextBox,
			                                		SemiAutoStoppedTextBox,
			                                		EditStoppedTextBox,
			                                		SingleBlockStoppedTextBox,
			                                		ManualFeedHoldTextBox,
			                                		MDIFeedHoldTextBox,
			                                		SemiAutoFeedHoldTextBox,
			                                		EditFeedHoldTextBox,
			                                		SingleBlockFeedHoldTextBox,
			                                		ManualPrgStoppedTextBox,
			                                		MDIPrgStoppedTextBox,
			                                		SemiAutoPrgStoppedTextBox,
			                                		EditPrgStoppedTextBox,
			                                		SingleBlockPrgStoppedTextBox,
			                                		ManualPrgCompletedTextBox,
			                                		MDIPrgCompletedTextBox,
			                                		SemiAutoPrgCompletedTextBox,
			                                		EditPrgCompletedTextBox,
			                                		SingleBlockPrgCompletedTextBox,
			                                		ManualPrgOptionalStopTextBox,
			                                		MDIPrgOptionalStopTextBox,
			                                		SemiAutoPrgOptionalStopTextBox,
			                                		EditPrgOptionalStopTextBox,
			                                		SingleBlockPrgOptionalStopTextBox,
			                                	})
			{
				// Only Enabled changes. Disabled boxes keep their text and their binding to the
				// config, so values already in the config are neither cleared nor rewritten.
				modeControl.Enabled = !value;
			}
		}

		/// <summary>
		/// Removes the Text binding from each of the 49 bound boxes: the spindle name plus six
		/// modes by eight states. Bind relies on this, because adding a second binding for the same
		/// property of a control throws in WinForms. Every box that Bind binds must also be cleared
		/// here.
		/// </summary>
		private void ClearBindings()
		{
			SpindleNameTextBox.DataBindings.Clear();
			AutoReadyTextBox.DataBindings.Clear();
			ManualReadyTextBox.DataBindings.Clear();
			MDIReadyTextBox.DataBindings.Clear();
			SemiAutoReadyTextBox.DataBindings.Clear();
			EditReadyTextBox.DataBindings.Clear();
			SingleBlockReadyTextBox.DataBindings.Clear();
			AutoActiveTextBox.DataBindings.Clear();
			ManualActiveTextBox.DataBindings.Clear();
			MDIActiveTextBox.DataBindings.Clear();
			SemiAutoActiveTextBox.DataBindings.Clear();
			EditActiveTextBox.DataBindings.Clear();
			SingleBlockActiveTextBox.DataBindings.Clear();
			AutoInterruptedTextBox.DataBindings.Clear();
			ManualInterruptedTextBox.DataBindings.Clear();
			MDIInterruptedTextBox.DataBindings.Clear();
			SemiAutoInterruptedTextBox.DataBindings.Clear();
			EditInterruptedTextBox.DataBindings.Clear();
			SingleBlockInterruptedTextBox.DataBindings.Clear();
			AutoStoppedTextBox.DataBindings.Clear();
			ManualStoppedTextBox.DataBindings.Clear();
			MDIStoppedTextBox.DataBindings.Clear();
			SemiAutoStoppedTextBox.DataBindings.Clear();
			EditStoppedTextBox.DataBindings.Clear();
			SingleBlockStoppedTextBox.DataBindings.Clear();
			AutoFeedHoldTextBox.DataBindings.Clear();
			ManualFeedHoldTextBox.DataBindings.Clear();
			MDIFeedHoldTextBox.DataBindings.Clear();
			SemiAutoFeedHoldTextBox.DataBindings.Clear();
			EditFeedHoldTextBox.DataBindings.Clear();
			SingleBlockFeedHoldTextBox.DataBindings.Clear();
			AutoPrgStoppedTextBox.DataBindings.Clear();
			ManualPrgStoppedTextBox.DataBindings.Clear();
			MDIPrgStoppedTextBox.DataBindings.Clear();
			SemiAutoPrgStoppedTextBox.DataBindings.Clear();
			EditPrgStoppedTextBox.DataBindings.Clear();
			SingleBlockPrgStoppedTextBox.DataBindings.Clear();
			AutoPrgCompletedTextBox.DataBindings.Clear();
			ManualPrgCompletedTextBox.DataBindings.Clear();
			MDIPrgCompletedTextBox.DataBindings.Clear();
			SemiAutoPrgCompletedTextBox.DataBindings.Clear();
			EditPrgCompletedTextBox.DataBindings.Clear();
			SingleBlockPrgCompletedTextBox.DataBindings.Clear();
			AutoPrgOptionalStopTextBox.DataBindings.Clear();
			ManualPrgOptionalStopTextBox.DataBindings.Clear();
			MDIPrgOptionalStopTextBox.DataBindings.Clear();
			SemiAutoPrgOptionalStopTextBox.DataBindings.Clear();
			EditPrgOptionalStopTextBox.DataBindings.Clear();
			SingleBlockPrgOptionalStopTextBox.DataBindings.Clear();
		}

		public void Bind(GridConfig config)
		{
			// Must run before the Text assignments below. While an old binding with
			// OnPropertyChanged is still attached, setting Text would write the new config's
			// values into the previously bound config. A null config throws on the first property
			// read below, after this call, which leaves every box unbound.
			ClearBindings();
			// bind objects to text boxes
			SpindleNameTextBox.Text = config.SpindleName;
			// Copies each value in directly while no binding is attached, so none of these
			// assignments writes anything back to a data source. The binding added afterwards then
			// starts from the same text.
			AutoReadyTextBox.Text = config.AutoReady;
			ManualReadyTextBox.Text = config.ManualReady;
			MDIReadyTextBox.Text = config.MDIReady;
			SemiAutoReadyTextBox.Text = config.SemiAutoReady;
			EditReadyTextBox.Text = config.EditReady;
			SingleBlockReadyTextBox.Text = config.SingleBlockReady;
			AutoActiveTextBox.Text = config.AutoActive;
			ManualActiveTextBox.Text = config.ManualActive;
			MDIActiveTextBox.Text = config.MDIActive;
			SemiAutoActiveTextBox.Text = config.SemiAutoActive;
			EditActiveTextBox.Text = config.EditActive;
			SingleBlockActiveTextBox.Text = config.SingleBlockActive;
			AutoInterruptedTextBox.Text = config.AutoInterrupted;
			ManualInterruptedTextBox.Text = config.ManualInterrupted;
			MDIInterruptedTextBox.Text = config.MDIInterrupted;
			SemiAutoInterruptedTextBox.Text = config.SemiAutoInterrupted;
			EditInterruptedTextBox.Text = config.EditInterrupted;
			SingleBlockInterruptedTextBox.Text = config.SingleBlockInterrupted;
			AutoStoppedTextBox.Text = config.AutoStopped;
			ManualStoppedTextBox.Text = config.ManualStopped;
			MDIStoppedTextBox.Text = config.MDIStopped;
			SemiAutoStoppedTextBox.Text = config.SemiAutoStopped;
			EditStoppedTextBox.Text = config.EditStopped;
			SingleBlockStoppedTextBox.Text = config.SingleBlockStopped;
			AutoFeedHoldTextBox.Text = config.AutoFeedHold;
			ManualFeedHoldTextBox.Text = config.ManualFeedHold;
			MDIFeedHoldTextBox.Text = config.MDIFeedHold;
			SemiAutoFeedHoldTextBox.Text = config.SemiAutoFeedHold;
			EditFeedHoldTextBox.Text = config.EditFeedHold;
			SingleBlockFeedHoldTextBox.Text = config.SingleBlockFeedHold;
			AutoPrgStoppedTextBox.Text = config.AutoPrgStopped;
			ManualPrgStoppedTextBox.Text = config.ManualPrgStopped;
			MDIPrgStoppedTextBox.Text = config.MDIPrgStopped;
			SemiAutoPrgStoppedTextBox.Text = config.SemiAutoPrgStopped;
			EditPrgStoppedTextBox.Text = config.EditPrgStopped;
			SingleBlockPrgStoppedTextBox.Text = config.SingleBlockPrgStopped;
			AutoPrgCompletedTextBox.Text = config.AutoPrgCompleted;
			ManualPrgCompletedTextBox.Text = config.ManualPrgCompleted;
			MDIPrgCompletedTextBox.Text = config.MDIPrgCompleted;
			SemiAutoPrgCompletedTextBox.Text = config.SemiAutoPrgCompleted;
			EditPrgCompletedTextBox.Text = config.EditPrgCompleted;
			SingleBlockPrgCompletedTextBox.Text = config.SingleBlockPrgCompleted;
			AutoPrgOptionalStopTextBox.Text = config.AutoPrgOptionalStop;
			ManualPrgOptionalStopTextBox.Text = config.ManualPrgOptionalStop;
			MDIPrgOptionalStopTextBox.Text = config.MDIPrgOptionalStop;
			SemiAutoPrgOptionalStopTextBox.Text = config.SemiAutoPrgOptionalStop;
			EditPrgOptionalStopTextBox.Text = config.EditPrgOptionalStop;
			SingleBlockPrgOptionalStopTextBox.Text = config.SingleBlockPrgOptionalStop;

			// bind text boxes to config
			SpindleNameTextBox.DataBindings.Add("Text", config, "SpindleName", true,
			                                    DataSourceUpdateMode.OnPropertyChanged);
			// The property names are plain strings matched against GridConfig by reflection, so a
			// renamed or misspelled property fails at run time, not at compile time. The true
			// argument enables formatting. OnPropertyChanged writes each change of Text into the
			// config right away instead of waiting for validation, so the config always mirrors
			// what is on screen.
			AutoReadyTextBox.DataBindings.Add("Text", config, "AutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
			ManualReadyTextBox.DataBindings.Add("Text", config, "ManualReady", true,
			                                    DataSourceUpdateMode.OnPropertyChanged);
			MDIReadyTextBox.DataBindings.Add("Text", config, "MDIReady", true, DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoReadyTextBox.DataBindings.Add("Text", config, "SemiAutoReady", true,
			                                      DataSourceUpdateMode.OnPropertyChanged);
			EditReadyTextBox.DataBindings.Add("Text", config, "EditReady", true, DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockReadyTextBox.DataBindings.Add("Text", config, "SingleBlockReady", true,
			                                         DataSourceUpdateMode.OnPropertyChanged);
			AutoActiveTextBox.DataBindings.Add("Text", config, "AutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
			ManualActiveTextBox.DataBindings.Add("Text", config, "ManualActive", true,
			                                     DataSourceUpdateMode.OnPropertyChanged);
			MDIActiveTextBox.DataBindings.Add("Text", config, "MDIActive", true, DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoActiveTextBox.DataBindings.Add("Text", config, "SemiAutoActive", true,
			                                       DataSourceUpdateMode.OnPropertyChanged);
			EditActiveTextBox.DataBindings.Add("Text", config, "EditActive", true, DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockActiveTextBox.DataBindings.Add("Text", config, "SingleBlockActive", true,
			                                          DataSourceUpdateMode.OnPropertyChanged);
			AutoInterruptedTextBox.DataBindings.Add("Text", config, "AutoInterrupted", true,
			                                        DataSourceUpdateMode.OnPropertyChanged);
			ManualInterruptedTextBox.DataBindings.Add("Text", config, "ManualInterrupted", true,
			                                          DataSourceUpdateMode.OnPropertyChanged);
			MDIInterruptedTextBox.DataBindings.Add("Text", config, "MDIInterrupted", true,
			                                       DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoInterruptedTextBox.DataBindings.Add("Text", config, "SemiAutoInterrupted", true,
			                                            DataSourceUpdateMode.OnPropertyChanged);
			EditInterruptedTextBox.DataBindings.Add("Text", config, "EditInterrupted", true,
			                                        DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockInterruptedTextBox.DataBindings.Add("Text", config, "SingleBlockInterrupted", true,
			                                               DataSourceUpdateMode.OnPropertyChanged);
			AutoStoppedTextBox.DataBindings.Add("Text", config, "AutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
			ManualStoppedTextBox.DataBindings.Add("Text", config, "ManualStopped", true,
			                                      DataSourceUpdateMode.OnPropertyChanged);
			MDIStoppedTextBox.DataBindings.Add("Text", config, "MDIStopped", true, DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoStoppedTextBox.DataBindings.Add("Text", config, "SemiAutoStopped", true,
			                                        DataSourceUpdateMode.OnPropertyChanged);
			EditStoppedTextBox.DataBindings.Add("Text", config, "EditStopped", true,
			                                    DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockStoppedTextBox.DataBindings.Add("Text", config, "SingleBlockStopped", true,
			                                           DataSourceUpdateMode.OnPropertyChanged);
			AutoFeedHoldTextBox.DataBindings.Add("Text", config, "AutoFeedHold", true,
			                                     DataSourceUpdateMode.OnPropertyChanged);
			ManualFeedHoldTextBox.DataBindings.Add("Text", config, "ManualFeedHold", true,
			                                       DataSourceUpdateMode.OnPropertyChanged);
			MDIFeedHoldTextBox.DataBindings.Add("Text", config, "MDIFeedHold", true,
			                                    DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoFeedHoldTextBox.DataBindings.Add("Text", config, "SemiAutoFeedHold", true,
			                                         DataSourceUpdateMode.OnPropertyChanged);
			EditFeedHoldTextBox.DataBindings.Add("Text", config, "EditFeedHold", true,
			                                     DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockFeedHoldTextBox.DataBindings.Add("Text", config, "SingleBlockFeedHold", true,
			                                            DataSourceUpdateMode.OnPropertyChanged);
			AutoPrgStoppedTextBox.DataBindings.Add("Text", config, "AutoPrgStopped", true,
			                                       DataSourceUpdateMode.OnPropertyChanged);
			ManualPrgStoppedTextBox.DataBindings.Add("Text", config, "ManualPrgStopped", true,
			                                         DataSourceUpdateMode.OnPropertyChanged);
			MDIPrgStoppedTextBox.DataBindings.Add("Text", config, "MDIPrgStopped", true,
			                                      DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoPrgStoppedTextBox.DataBindings.Add("Text", config, "SemiAutoPrgStopped", true,
			                                           DataSourceUpdateMode.OnPropertyChanged);
			EditPrgStoppedTextBox.DataBindings.Add("Text", config, "EditPrgStopped", true,
			                                       DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockPrgStoppedTextBox.DataBindings.Add("Text", config, "SingleBlockPrgStopped", true,
			                                              DataSourceUpdateMode.OnPropertyChanged);
			AutoPrgCompletedTextBox.DataBindings.Add("Text", config, "AutoPrgCompleted", true,
			                                         DataSourceUpdateMode.OnPropertyChanged);
			ManualPrgCompletedTextBox.DataBindings.Add("Text", config, "ManualPrgCompleted", true,
			                                           DataSourceUpdateMode.OnPropertyChanged);
			MDIPrgCompletedTextBox.DataBindings.Add("Text", config, "MDIPrgCompleted", true,
			                                        DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoPrgCompletedTextBox.DataBindings.Add("Text", config, "SemiAutoPrgCompleted", true,
			                                             DataSourceUpdateMode.OnPropertyChanged);
			EditPrgCompletedTextBox.DataBindings.Add("Text", config, "EditPrgCompleted", true,
			                                         DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockPrgCompletedTextBox.DataBindings.Add("Text", config, "SingleBlockPrgCompleted", true,
			                                                DataSourceUpdateMode.OnPropertyChanged);
			AutoPrgOptionalStopTextBox.DataBindings.Add("Text", config, "AutoPrgOptionalStop", true,
			                                            DataSourceUpdateMode.OnPropertyChanged);
			ManualPrgOptionalStopTextBox.DataBindings.Add("Text", config, "ManualPrgOptionalStop", true,
			                                              DataSourceUpdateMode.OnPropertyChanged);
			MDIPrgOptionalStopTextBox.DataBindings.Add("Text", config, "MDIPrgOptionalStop", true,
			                                           DataSourceUpdateMode.OnPropertyChanged);
			SemiAutoPrgOptionalStopTextBox.DataBindings.Add("Text", config, "SemiAutoPrgOptionalStop", true,
			                                                DataSourceUpdateMode.OnPropertyChanged);
			EditPrgOptionalStopTextBox.DataBindings.Add("Text", config, "EditPrgOptionalStop", true,
			                                            DataSourceUpdateMode.OnPropertyChanged);
			SingleBlockPrgOptionalStopTextBox.DataBindings.Add("Text", config, "SingleBlockPrgOptionalStop", true,
			                                                   DataSourceUpdateMode.OnPropertyChanged);
		}

		/// <summary>
		/// In the designer, this handler is subscribed only to the PropertyChanged of the Ready,
		/// Active, Interrupted, Feed Hold and Program Stopped boxes. A box raises SettingsChanged
		/// through this handler only if it has that subscription. The arguments are ignored, so any
		/// reported property change counts as a settings change.
		/// </summary>
		private void AnyTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			OnSettingsChanged();
		}

		private void SpindleNameTextBox_KeyPress(object sender, KeyPressEventArgs e)
		{
			// KeyPress is raised before the typed character reaches Text. Subscribers that read
			// SpindleName from the config during this event therefore see the value as it stood
			// before this key.
			OnSettingsChanged();
		}

	}
}
