/*
 * A dialog lists the computer's serial port names when it loads and, as it closes, stores the
 * highlighted name only if it ended with OK. Callers read SensorPort after ShowDialog returns.
 */
using System;
using System.IO.Ports;
using System.Resources;
using System.Windows.Forms;

namespace LanleRio
{
    /// <summary>
    /// Lists the serial ports of this computer; SensorPort holds the one chosen with OK, or is empty.
    /// </summary>
    public class SensorDiscovery : Form
    {
        private readonly ListBox portListBox = new ListBox { Dock = DockStyle.Fill };

        public SensorDiscovery()
        {
            Text = "Sensor discovery";
            StartPosition = FormStartPosition.CenterParent;
            var okButton = new Button { Text = "OK", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };
            var cancelButton = new Button { Dock = DockStyle.Bottom, DialogResult = DialogResult.Cancel };
            Controls.Add(portListBox);
            Controls.Add(okButton);
            Controls.Add(cancelButton);
            AcceptButton = okButton;
            CancelButton = cancelButton;
            Load += (sender, e) =>
            {
                // Rm is read here rather than in the constructor, so it may be set any time before
                // the form loads. A null manager or missing string falls back to "Cancel".
                cancelButton.Text = Rm?.GetString("Cancel") ?? "Cancel";
                portListBox.Items.AddRange(SerialPort.GetPortNames());
            };
        }

        public ResourceManager Rm { get; set; }

        public string SensorPort { get; private set; } = string.Empty;

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // OK pressed with no row selected also leaves SensorPort empty.
            SensorPort = DialogResult == DialogResult.OK ? portListBox.SelectedItem as string ?? string.Empty : string.Empty;
            base.OnFormClosed(e);
        }
    }
}
