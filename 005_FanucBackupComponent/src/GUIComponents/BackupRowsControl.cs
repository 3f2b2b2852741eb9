using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_GUI;
using FanucBackupComponent.Configuration;

namespace FanucBackupComponent.GUIComponents
{
    /// <summary>
    /// The standard settings grid for this plug-in's own configuration classes: one row per setting, or the ten
    /// variable ranges (enabled, start, end). Passwords are edited in a masked box.
    /// </summary>
    public class BackupRowsControl : ConfigRowsControl
    {
        /// <summary>One row per label and property name pair of <paramref name="config"/>.</summary>
        public void Bind(string header, object config, params string[] labelsAndProperties)
        {
            BeginRows(header, "");
            for (int i = 0; i < labelsAndProperties.Length; i += 2)
            {
                AddRow(labelsAndProperties[i], config, null, labelsAndProperties[i + 1]);
            }
            EndRows();
        }

        public void Bind(ref VariableBackupConfig config)
        {
            BeginRows("Variable ranges", "Start", "End");
            for (int i = 1; i <= 10; i++)
            {
                AddRow("Range " + i, config, "EnableVariableRange" + i, "VariableStart" + i, "VariableEnd" + i);
            }
            EndRows();
        }

        protected override Control CreateEditor(object source, string property)
        {
            return property == "Password" ? new TextBox { Dock = DockStyle.Fill, UseSystemPasswordChar = true } : null;
        }
    }
}
