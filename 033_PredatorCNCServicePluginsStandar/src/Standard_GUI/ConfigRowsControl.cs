using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Predator.GUI;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>
    /// Base of the standard settings panels: a grid of rows built when a configuration is bound, each row an
    /// enable check box (or a label) and one editor per property of the configuration entry, data-bound to it
    /// (text: template box, number: up-down box, flag: check box). A row's editors are greyed while its check
    /// box is clear. SettingsChanged is raised for edits only, never while binding.
    /// </summary>
    public abstract class ConfigRowsControl : UserControl
    {
        private static readonly string[] TemplateHighlights = { "\\Value", "\\Delta", "\\10", "\\13" };
        private TableLayoutPanel m_Table;
        private bool m_SettingsChangedEnabled;

        public event EventHandler SettingsChanged;

        protected void OnSettingsChanged()
        {
            if (m_SettingsChangedEnabled && SettingsChanged != null)
            {
                SettingsChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>Drops the rows and bindings of an earlier Bind and starts a grid with these column headers.</summary>
        protected void BeginRows(params string[] headers)
        {
            m_SettingsChangedEnabled = false;
            SuspendLayout();
            foreach (Control old in Controls.Cast<Control>().ToList())
            {
                old.Dispose();
            }
            Controls.Clear();
            m_Table = new TableLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, ColumnCount = headers.Length };
            m_Table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 160F));
            for (int i = 1; i < headers.Length; i++)
            {
                m_Table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F / (headers.Length - 1)));
            }
            AddCells(headers.Select(h => (Control)new Label { Text = h, AutoSize = true, Anchor = AnchorStyles.Left }).ToArray());
            Controls.Add(m_Table);
        }

        /// <summary>
        /// Adds a row for <paramref name="source"/>: a check box bound to its bool property
        /// <paramref name="enabledProperty"/> (a plain label when null), then an editor per property.
        /// </summary>
        protected Control AddRow(string label, object source, string enabledProperty, params string[] properties)
        {
            List<Control> editors = properties.Select(p => Editor(source, p)).ToList();
            Control first;
            if (enabledProperty == null)
            {
                first = new Label { Text = label, AutoSize = true, Anchor = AnchorStyles.Right };
            }
            else
            {
                var check = new CheckBox { Text = label, CheckAlign = ContentAlignment.MiddleRight, TextAlign = ContentAlignment.MiddleRight, Dock = DockStyle.Fill };
                check.Checked = (bool)Read(source, enabledProperty);
                check.DataBindings.Add("Checked", source, enabledProperty, true, DataSourceUpdateMode.OnPropertyChanged);
                editors.ForEach(e => e.Enabled = check.Checked);
                check.CheckedChanged += (s, e) =>
                {
                    editors.ForEach(c => c.Enabled = check.Checked);
                    OnSettingsChanged();
                };
                first = check;
            }
            AddCells(new[] { first }.Concat(editors).ToArray());
            return first;
        }

        /// <summary>Whether the panel's Show&lt;name&gt; property, if it has one, lets the row show.</summary>
        protected bool Shown(string name)
        {
            PropertyInfo show = GetType().GetProperty("Show" + name);
            return show == null || (bool)show.GetValue(this, null);
        }

        /// <summary>A row label from a property name: "EmergencyStop" reads "Emergency Stop".</summary>
        protected static string Label(string name)
        {
            return Regex.Replace(name, "(?<=[a-z])(?=[A-Z])", " ");
        }

        /// <summary>A panel's own editor for a property (e.g. a list to choose from); null for the standard one.</summary>
        protected virtual Control CreateEditor(object source, string property)
        {
            return null;
        }

        /// <summary>A drop-down list of <paramref name="items"/> whose text is the value.</summary>
        protected static ComboBox ChoiceBox(IEnumerable<string> items)
        {
            var box = new ComboBox { Dock = DockStyle.Fill };
            box.Items.AddRange(items.Cast<object>().ToArray());
            return box;
        }

        protected void EndRows()
        {
            m_Table.RowCount++;
            m_Table.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            ResumeLayout(true);
            m_SettingsChangedEnabled = true;
        }

        private void AddCells(Control[] cells)
        {
            int row = m_Table.RowCount++;
            m_Table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            for (int column = 0; column < cells.Length; column++)
            {
                m_Table.Controls.Add(cells[column], column, row);
            }
        }

        private Control Editor(object source, string property)
        {
            Type type = source.GetType().GetProperty(property).PropertyType;
            object value = Read(source, property);
            Control editor = CreateEditor(source, property);
            string boundProperty;
            if (editor != null)
            {
                editor.Text = (string)value;
                editor.TextChanged += (s, e) => OnSettingsChanged();
                boundProperty = "Text";
            }
            else if (type == typeof(string))
            {
                var box = new HighlightTextBox { Dock = DockStyle.Fill, Text = (string)value };
                box.HighlightTexts.AddRange(TemplateHighlights);
                box.TextChanged += (s, e) => OnSettingsChanged();
                editor = box;
                boundProperty = "Text";
            }
            else if (type == typeof(bool))
            {
                var box = new CheckBox { Checked = (bool)value };
                box.CheckedChanged += (s, e) => OnSettingsChanged();
                editor = box;
                boundProperty = "Checked";
            }
            else
            {
                var box = new PredatorNumericUpDown { Dock = DockStyle.Fill, Maximum = int.MaxValue, Minimum = type == typeof(int) ? int.MinValue : 0 };
                box.Value = Convert.ToDecimal(value);
                box.ValueChanged += (s, e) => OnSettingsChanged();
                editor = box;
                boundProperty = "Value";
            }
            editor.DataBindings.Add(boundProperty, source, property, true, DataSourceUpdateMode.OnPropertyChanged);
            return editor;
        }

        private static object Read(object source, string property)
        {
            return source.GetType().GetProperty(property).GetValue(source, null);
        }
    }
}
