/*
 * Edits ten register rows by binding them to entries 0 through 9 of a RegisterConfiguration. Each
 * row has an enable check box, an address spinner limited to 1 through 999 in the designer, and an
 * output text box. Bind first drops any earlier bindings, then copies each entry's values into the
 * controls and adds bindings so edits flow back into the entries as they happen. Every change
 * event from the designer ends in OnSettingsChanged, which raises SettingsChanged only once a Bind
 * has finished. Because of this, loading values never shows up as an edit.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using FanucRobotComponent.Configuration;
using Predator.GUI;

namespace FanucRobotComponent.GUIComponents
{
  public partial class RegisterControl : UserControl
  {
    /// <summary>
    /// Carries empty EventArgs with this control as sender, so a subscriber learns only that some
    /// row changed, not which one.
    /// </summary>
    public event EventHandler SettingsChanged;
    /// <summary>
    /// Gate for SettingsChanged. It starts false by default, so nothing is raised before the first
    /// Bind, and Bind holds it false while it pushes configuration values into the controls.
    /// </summary>
    private bool m_SettingsChangeEventEnabledFlag;

    /// <summary>
    /// Only builds the designer layout; rows keep the designer defaults, unchecked with address 1,
    /// until Bind supplies a configuration.
    /// </summary>
    public RegisterControl()
    {
      InitializeComponent();
    }

    /// <summary>
    /// Needs both the gate and at least one subscriber, since invoking a null delegate would throw
    /// NullReferenceException.
    /// </summary>
    private void OnSettingsChanged()
    {
      if (m_SettingsChangeEventEnabledFlag && SettingsChanged != null)
      {
        SettingsChanged(this, new EventArgs());
      }
    }

    /// <summary>
    /// Wired in the designer to CheckedChanged of all ten check boxes; sender is ignored because
    /// the raised event names no row.
    /// </summary>
    private void AnyCheckBox_CheckedChanged(object sender, EventArgs e)
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// Shared ValueChanged handler for the ten address spinners; it also fires when BindAddress
    /// assigns Value, where the lowered gate swallows it.
    /// </summary>
    private void AnyNumericUpDown_ValueChanged(object sender, EventArgs e)
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// Receives PropertyChanged from every output text box for any property name; e is not
    /// inspected, so a change to any reported property counts.
    /// </summary>
    private void Any_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// Removes every binding from all thirty row controls, including the Enabled bindings that
    /// BindEnable puts on the address and output controls. Without this, a second Bind would add a
    /// second binding for the same property, which ControlBindingsCollection rejects with an
    /// ArgumentException.
    /// </summary>
    private void ClearBindings()
    {
      Register1CheckBox.DataBindings.Clear();
      Register2CheckBox.DataBindings.Clear();
      Register3CheckBox.DataBindings.Clear();
      Register4CheckBox.DataBindings.Clear();
      Register5CheckBox.DataBindings.Clear();
      Register6CheckBox.DataBindings.Clear();
      Register7CheckBox.DataBindings.Clear();
      Register8CheckBox.DataBindings.Clear();
      Register9CheckBox.DataBindings.Clear();
      Register10CheckBox.DataBindings.Clear();
      RegisterAddress1NumericUpDown.DataBindings.Clear();
      RegisterAddress2NumericUpDown.DataBindings.Clear();
      RegisterAddress3NumericUpDown.DataBindings.Clear();
      RegisterAddress4NumericUpDown.DataBindings.Clear();
      RegisterAddress5NumericUpDown.DataBindings.Clear();
      RegisterAddress6NumericUpDown.DataBindings.Clear();
      RegisterAddress7NumericUpDown.DataBindings.Clear();
      RegisterAddress8NumericUpDown.DataBindings.Clear();
      RegisterAddress9NumericUpDown.DataBindings.Clear();
      RegisterAddress10NumericUpDown.DataBindings.Clear();
      Output1RichTextBox.DataBindings.Clear();
      Output2RichTextBox.DataBindings.Clear();
      Output3RichTextBox.DataBindings.Clear();
      Output4RichTextBox.DataBindings.Clear();
      Output5RichTextBox.DataBindings.Clear();
      Output6RichTextBox.DataBindings.Clear();
      Output7RichTextBox.DataBindings.Clear();
      Output8RichTextBox.DataBindings.Clear();
      Output9RichTextBox.DataBindings.Clear();
      Output10RichTextBox.DataBindings.Clear();
    }

    /// <summary>
    /// Rebinds the whole control to a configuration that must have valid entries at indexes 0
    /// through 9.
    /// </summary>
    public void Bind(ref RegisterConfiguration config)
    {
      ClearBindings();
      // The gate is lowered for the three steps because each direct assignment of Checked, Value
      // or Text raises the handlers above. It is raised only at the end, so the first
      // SettingsChanged comes from a later edit.
      m_SettingsChangeEventEnabledFlag = false;
      BindEnable(ref config);
      BindAddress(ref config);
      BindOutput(ref config);
      m_SettingsChangeEventEnabledFlag = true;
    }

    /// <summary>
    /// Copies each entry's Output into its text box, then binds Text to Output with
    /// OnPropertyChanged, so every keystroke writes through to the entry instead of waiting for
    /// validation.
    /// </summary>
    private void BindOutput(ref RegisterConfiguration config)
    {
      Output1RichTextBox.Text = config[0].Output;
      Output2RichTextBox.Text = config[1].Output;
      Output3RichTextBox.Text = config[2].Output;
      Output4RichTextBox.Text = config[3].Output;
      Output5RichTextBox.Text = config[4].Output;
      Output6RichTextBox.Text = config[5].Output;
      Output7RichTextBox.Text = config[6].Output;
      Output8RichTextBox.Text = config[7].Output;
      Output9RichTextBox.Text = config[8].Output;
      Output10RichTextBox.Text = config[9].Output;

      Output1RichTextBox.DataBindings.Add("Text", config[0], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output2RichTextBox.DataBindings.Add("Text", config[1], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output3RichTextBox.DataBindings.Add("Text", config[2], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output4RichTextBox.DataBindings.Add("Text", config[3], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output5RichTextBox.DataBindings.Add("Text", config[4], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output6RichTextBox.DataBindings.Add("Text", config[5], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output7RichTextBox.DataBindings.Add("Text", config[6], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output8RichTextBox.DataBindings.Add("Text", config[7], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output9RichTextBox.DataBindings.Add("Text", config[8], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
      Output10RichTextBox.DataBindings.Add("Text", config[9], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
    }

    /// <summary>
    /// Assigning Value outside the spinner range of 1 to 999 throws ArgumentOutOfRangeException, so
    /// an entry whose RegisterAddress is 0 or 1000 stops Bind here, after the enable bindings are
    /// already in place.
    /// </summary>
    private void BindAddress(ref RegisterConfiguration config)
    {
      RegisterAddress1NumericUpDown.Value = config[0].RegisterAddress;
      RegisterAddress2NumericUpDown.Value = config[1].RegisterAddress;
      RegisterAddress3NumericUpDown.Value = config[2].RegisterAddress;
      RegisterAddress4NumericUpDown.Value = config[3].RegisterAddress;
      RegisterAddress5NumericUpDown.Value = config[4].RegisterAddress;
      RegisterAddress6NumericUpDown.Value = config[5].RegisterAddress;
      RegisterAddress7NumericUpDown.Value = config[6].RegisterAddress;
      RegisterAddress8NumericUpDown.Value = config[7].RegisterAddress;
      RegisterAddress9NumericUpDown.Value = config[8].RegisterAddress;
      RegisterAddress10NumericUpDown.Value = config[9].RegisterAddress;

      RegisterAddress1NumericUpDown.DataBindings.Add("Value", config[0], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress2NumericUpDown.DataBindings.Add("Value", config[1], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress3NumericUpDown.DataBindings.Add("Value", config[2], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress4NumericUpDown.DataBindings.Add("Value", config[3], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress5NumericUpDown.DataBindings.Add("Value", config[4], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress6NumericUpDown.DataBindings.Add("Value", config[5], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress7NumericUpDown.DataBindings.Add("Value", config[6], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress8NumericUpDown.DataBindings.Add("Value", config[7], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress9NumericUpDown.DataBindings.Add("Value", config[8], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
      RegisterAddress10NumericUpDown.DataBindings.Add("Value", config[9], "RegisterAddress", true, DataSourceUpdateMode.OnPropertyChanged);
    }

    /// <summary>
    /// Each chained assignment runs right to left. For entry 0 with Enabled false,
    /// Output1RichTextBox.Enabled becomes false, that result goes to
    /// RegisterAddress1NumericUpDown.Enabled, and then Register1CheckBox.Checked becomes false. A
    /// disabled row therefore shows greyed inputs at once.
    /// </summary>
    private void BindEnable(ref RegisterConfiguration config)
    {
      Register1CheckBox.Checked = RegisterAddress1NumericUpDown.Enabled = Output1RichTextBox.Enabled = config[0].Enabled;
      Register2CheckBox.Checked = RegisterAddress2NumericUpDown.Enabled = Output2RichTextBox.Enabled = config[1].Enabled;
      Register3CheckBox.Checked = RegisterAddress3NumericUpDown.Enabled = Output3RichTextBox.Enabled = config[2].Enabled;
      Register4CheckBox.Checked = RegisterAddress4NumericUpDown.Enabled = Output4RichTextBox.Enabled = config[3].Enabled;
      Register5CheckBox.Checked = RegisterAddress5NumericUpDown.Enabled = Output5RichTextBox.Enabled = config[4].Enabled;
      Register6CheckBox.Checked = RegisterAddress6NumericUpDown.Enabled = Output6RichTextBox.Enabled = config[5].Enabled;
      Register7CheckBox.Checked = RegisterAddress7NumericUpDown.Enabled = Output7RichTextBox.Enabled = config[6].Enabled;
      Register8CheckBox.Checked = RegisterAddress8NumericUpDown.Enabled = Output8RichTextBox.Enabled = config[7].Enabled;
      Register9CheckBox.Checked = RegisterAddress9NumericUpDown.Enabled = Output9RichTextBox.Enabled = config[8].Enabled;
      Register10CheckBox.Checked = RegisterAddress10NumericUpDown.Enabled = Output10RichTextBox.Enabled = config[9].Enabled;

      // The check box is the only link that writes Enabled back: ticking it updates the entry's
      // Enabled as soon as Checked changes.
      Register1CheckBox.DataBindings.Add("Checked", config[0], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register2CheckBox.DataBindings.Add("Checked", config[1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register3CheckBox.DataBindings.Add("Checked", config[2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register4CheckBox.DataBindings.Add("Checked", config[3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register5CheckBox.DataBindings.Add("Checked", config[4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register6CheckBox.DataBindings.Add("Checked", config[5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register7CheckBox.DataBindings.Add("Checked", config[6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register8CheckBox.DataBindings.Add("Checked", config[7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register9CheckBox.DataBindings.Add("Checked", config[8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
      Register10CheckBox.DataBindings.Add("Checked", config[9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);

      // These Enabled bindings use Never, so they only take values from the entry and never write
      // back. They follow the check box only through the entry's Enabled property, when the entry
      // reports that change.
      RegisterAddress1NumericUpDown.DataBindings.Add("Enabled", config[0], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress2NumericUpDown.DataBindings.Add("Enabled", config[1], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress3NumericUpDown.DataBindings.Add("Enabled", config[2], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress4NumericUpDown.DataBindings.Add("Enabled", config[3], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress5NumericUpDown.DataBindings.Add("Enabled", config[4], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress6NumericUpDown.DataBindings.Add("Enabled", config[5], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress7NumericUpDown.DataBindings.Add("Enabled", config[6], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress8NumericUpDown.DataBindings.Add("Enabled", config[7], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress9NumericUpDown.DataBindings.Add("Enabled", config[8], "Enabled", true, DataSourceUpdateMode.Never);
      RegisterAddress10NumericUpDown.DataBindings.Add("Enabled", config[9], "Enabled", true, DataSourceUpdateMode.Never);

      Output1RichTextBox.DataBindings.Add("Enabled", config[0], "Enabled", true, DataSourceUpdateMode.Never);
      Output2RichTextBox.DataBindings.Add("Enabled", config[1], "Enabled", true, DataSourceUpdateMode.Never);
      Output3RichTextBox.DataBindings.Add("Enabled", config[2], "Enabled", true, DataSourceUpdateMode.Never);
      Output4RichTextBox.DataBindings.Add("Enabled", config[3], "Enabled", true, DataSourceUpdateMode.Never);
      Output5RichTextBox.DataBindings.Add("Enabled", config[4], "Enabled", true, DataSourceUpdateMode.Never);
      Output6RichTextBox.DataBindings.Add("Enabled", config[5], "Enabled", true, DataSourceUpdateMode.Never);
      Output7RichTextBox.DataBindings.Add("Enabled", config[6], "Enabled", true, DataSourceUpdateMode.Never);
      Output8RichTextBox.DataBindings.Add("Enabled", config[7], "Enabled", true, DataSourceUpdateMode.Never);
      Output9RichTextBox.DataBindings.Add("Enabled", config[8], "Enabled", true, DataSourceUpdateMode.Never);
      Output10RichTextBox.DataBindings.Add("Enabled", config[9], "Enabled", true, DataSourceUpdateMode.Never);
    }
  }
}
