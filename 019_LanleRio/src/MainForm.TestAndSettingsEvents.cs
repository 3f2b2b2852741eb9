/*
 * Event handlers on the main form drive the sensor test workflow. They start and cancel the
 * automatic and manual test threads, label and store the spindle and gear choices, and limit what
 * can be typed into the RPM boxes. They also validate and save settings, switch the sensor link on
 * and off, and zoom the force/RPM chart with the mouse wheel. Coordination runs through shared
 * fields rather than return values: AutomaticTestAction, ManualTestAction and LinkAction record
 * test and link state, and canConnectDisconnect and enableTabChange are cleared when a test
 * starts. An automatic test takes two clicks in order: the test button starts its thread in the
 * starting state, and StartAutomaticTestButton_Click later moves it to readyForDataCollection.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using LanleRio.Properties;

namespace LanleRio
{
	public partial class MainForm : Form
    {
        /// <summary>
        /// Relabels the two spindle radio buttons each time the panel becomes visible. The three
        /// two-spindle lathe types with turrets get main/sub captions, lathe2SP gets left/right
        /// captions, and every other machine hides both buttons and shows an information text
        /// instead.
        /// </summary>
        private void UseValuesPanel_VisibleChanged(object sender, EventArgs e)
        {
            // A null sender or a panel that is being hidden gives false, so hiding the panel
            // leaves the buttons as they are.
            if ((sender as Panel)?.Visible ?? false)
            {
                if (Machine == MachineType.lathe1T2SP ||
                    Machine == MachineType.lathe2T2SP ||
                    Machine == MachineType.lathe3T2SP)
                {
                    useValuesLeftMainRadioButton.Visible = true;
                    useValuesLeftMainRadioButton.Text = rm.GetString("mainSpindle");
                    useValuesRightSubRadioButton.Visible = true;
                    useValuesRightSubRadioButton.Text = rm.GetString("subSpindle");
                }
                else if (Machine == MachineType.lathe2SP)
                {
                    useValuesLeftMainRadioButton.Visible = true;
                    useValuesLeftMainRadioButton.Text = rm.GetString("leftSpindle");
                    useValuesRightSubRadioButton.Visible = true;
                    useValuesRightSubRadioButton.Text = rm.GetString("rightSpindle");
                }
                else
                {
                    useValuesLeftMainRadioButton.Visible = false;
                    useValuesRightSubRadioButton.Visible = false;
                    useValuesInfoLabel.Text = rm.GetString("String7");
                }

                // One of the two buttons is always checked from the stored choice, even when both
                // were just hidden, so the radio state matches settings.LeftSpindleSelected.
                if (settings.LeftSpindleSelected)
                {
                    useValuesLeftMainRadioButton.Checked = true;
                }
                else
                {
                    useValuesRightSubRadioButton.Checked = true;
                }
            }
        }

        /// <summary>
        /// Acts as a toggle. Only the canceled and none states start a test; any other
        /// AutomaticTestAction value, such as starting or readyForDataCollection, takes the cancel
        /// branch.
        /// </summary>
        private void StartTestButton_Click(object sender, EventArgs e)
        {
            if (AutomaticTestAction == AutomaticTestStatus.canceled || AutomaticTestAction == AutomaticTestStatus.none)
            {
                automaticTestButton.Text = rm.GetString("cancel_Test");
                LogLineFromThread(rm.GetString("Start_Automatic_Test"));
                // The stop flag is cleared before the new thread exists, so the thread does not
                // begin with a stop request left over from an earlier run.
                stopAutomaticTestThread = false;

                if (mainTabControl.SelectedIndex != 0)
                {
                    mainTabControl.SelectedIndex = 0;
                }

                // Tab changes and link connect/disconnect are blocked for the length of the test.
                // The manual test's finishing branch and LinkOnOffCheckBox_Click read
                // canConnectDisconnect.
                enableTabChange = false;
                canConnectDisconnect = false;

                // The status is set before Start, so the new thread never reads the previous
                // canceled or none value.
                AutomaticTestAction = AutomaticTestStatus.starting;
                // A foreground thread (IsBackground false) keeps the process alive until the
                // thread method returns, even if the form closes.
                automaticTestThread = new Thread(AutomaticTestThread)
                {
                    Name = "AutomaticTestThread", IsBackground = false, Priority = ThreadPriority.Normal
                };
                automaticTestThread.Start();
                chartPanel.Visible = false;
                dualChartPanel.Visible = false;
                manualTestPanel.Visible = false;
                manualTestButton.Enabled = false;
                setMaxRpmButton.Visible = false;
                setMaxRpmPanel.Visible = false;
                SlideoutPanel.Visible = false;
                automaticTestPanel.Visible = true;
            }
            else
            {
                // Cancelling only sets AutomaticTestAction to canceled and restores the buttons.
                // The thread is neither joined nor stopped here, so it has to notice the status
                // change itself.
                automaticTestButton.Text = rm.GetString("Automatic_Test");

                LogLineFromThread(rm.GetString("Test_Canceled"));
                TopMost = true;
                manualTestButton.Enabled = true;
                AutomaticTestAction = AutomaticTestStatus.canceled;
            }
        }

        /// <summary>
        /// Switching to any tab turns off the info tooltip that SaveSettingsButton_Click activates
        /// for invalid fields, so a validation message does not follow the user to another page.
        /// </summary>
        private void MainTabControl_Selecting(object sender, TabControlCancelEventArgs e)
        {
            infoToolTip.Active = false;
        }

        /// <summary>
        /// Both the button gaining the check and the one losing it raise CheckedChanged. Only the
        /// newly checked one passes this test, so the stored choice is set once per change.
        /// </summary>
        private void LeftSpindleRadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as RadioButton)?.Checked ?? false)
            {
                settings.LeftSpindleSelected = true;

                // Empty or non-numeric text and values outside Int32 are left as they are.
                // When the current maximum exceeds the chosen spindle's limit it is clamped. For
                // example, 6000 against a limit of 4500 becomes "4500".
                if (int.TryParse(automaticTestMaxRpmTextBox.Text, out var maxRpm) && maxRpm > settings.LeftMainSpindleMaxRPM)
                {
                    automaticTestMaxRpmTextBox.Text = settings.LeftMainSpindleMaxRPM.ToString();
                }
            }
        }

        /// <summary>
        /// Right/sub counterpart of the left handler. For example, a typed maximum of 6000 with
        /// RightSubSpindleMaxRPM of 3000 is replaced by "3000"; a value at or below the limit is
        /// kept.
        /// </summary>
        private void RigthSpindleRadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as RadioButton)?.Checked ?? false)
            {
                settings.LeftSpindleSelected = false;

                if (int.TryParse(automaticTestMaxRpmTextBox.Text, out var maxRpm) && maxRpm > settings.RightSubSpindleMaxRPM)
                {
                    automaticTestMaxRpmTextBox.Text = settings.RightSubSpindleMaxRPM.ToString();
                }
            }
        }

        /// <summary>
        /// The limit is the current text of the maximum RPM box, so the minimum is capped by
        /// whatever maximum has been entered.
        /// </summary>
        private void AutomaticTestMinRpmTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            InputIntegerWithLimit(sender, e, automaticTestMaxRpmTextBox.Text);
        }

        /// <summary>
        /// The dwell per step is capped with the fixed limit "60".
        /// </summary>
        private void AutomaticTestStepsDwellTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            InputIntegerWithLimit(sender, e, "60");
        }

        /// <summary>
        /// Chooses the typing limit from the selected spindle and its gear. LeftGearNum and
        /// RightGearNum hold the gear number taken from the gear radio buttons' Tag. A gear above 1
        /// uses that gear's maximum; for example, LeftGearNum 3 uses Gear3leftMaxRPM. Gear 1 or
        /// lower uses the spindle's overall maximum.
        /// </summary>
        private void AutomaticTestMaxRpmTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (leftSpindleRadioButton.Checked)
            {
                if (settings.LeftGearNum > 1)
                {
#pragma warning disable SA1025 // Code should not contain multiple whitespace in a row
                    // Only gears 2 to 4 have a case. A gear number above 4 matches none, so no
                    // limit call is made for that key.
                    switch (settings.LeftGearNum)
                    {
                        case 2:
                            InputIntegerWithLimit(sender, e, settings.Gear2leftMaxRPM.ToString());
                            break;
                        case 3:
                            InputIntegerWithLimit(sender, e, settings.Gear3leftMaxRPM.ToString());
                            break;
                        case 4:
                            InputIntegerWithLimit(sender, e, settings.Gear4leftMaxRPM.ToString());
                            break;
                    }
#pragma warning restore SA1025 // Code should not contain multiple whitespace in a row
                }
                else
                {
                    InputIntegerWithLimit(sender, e, settings.LeftMainSpindleMaxRPM.ToString());
                }
            }
            else
            {
                // The right/sub side is chosen whenever the left spindle button is not checked.
                if (settings.RightGearNum > 1)
                {
#pragma warning disable SA1025 // Code should not contain multiple whitespace in a row
                    switch (settings.RightGearNum)
                    {
                        case 2:
                            InputIntegerWithLimit(sender, e, settings.Gear2rightMaxRPM.ToString());
                            break;
                        case 3:
                            InputIntegerWithLimit(sender, e, settings.Gear3rightMaxRPM.ToString());
                            break;
                        case 4:
                            InputIntegerWithLimit(sender, e, settings.Gear4rightMaxRPM.ToString());
                            break;
                    }
#pragma warning restore SA1025 // Code should not contain multiple whitespace in a row
                }
                else
                {
                    InputIntegerWithLimit(sender, e, settings.RightSubSpindleMaxRPM.ToString());
                }
            }
        }

        /// <summary>
        /// The Tag holds the gear number as text, and Convert.ToInt32 turns it into the number
        /// stored in settings. The handler does not look at Checked: any raising button whose Tag
        /// differs from the stored gear becomes the stored gear, and an equal value causes no
        /// rebuild of the machine tab.
        /// </summary>
        private void LeftGearRadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as RadioButton)?.Tag != null)
            {
                // A Tag that is not a valid integer makes Convert.ToInt32 throw a FormatException.
                if (settings.LeftGearNum != Convert.ToInt32((sender as RadioButton)?.Tag.ToString()))
                {
                    settings.LeftGearNum = Convert.ToInt32((sender as RadioButton)?.Tag.ToString());
                    // The machine tab is rebuilt after the gear is stored, so it is built with the
                    // new gear value.
                    PrepareMachineTabPage();
                }
            }
        }

        /// <summary>
        /// Right-spindle counterpart of LeftGearRadioButton_CheckedChanged, storing into
        /// settings.RightGearNum.
        /// </summary>
        private void RightGearRadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as RadioButton)?.Tag != null)
            {
                if (settings.RightGearNum != Convert.ToInt32((sender as RadioButton)?.Tag.ToString()))
                {
                    settings.RightGearNum = Convert.ToInt32((sender as RadioButton)?.Tag.ToString());
                    PrepareMachineTabPage();
                }
            }
        }

        /// <summary>
        /// Integer-only filter with no upper limit.
        /// </summary>
        private void RPMtextBox_Keypress(object sender, KeyPressEventArgs e)
        {
            InputInteger(sender, e);
        }

        /// <summary>
        /// Only ManualTestStatus.none starts a manual test. Every other status, including done,
        /// which this method sets at the end, takes the finishing branch.
        /// </summary>
        private void ManualTestButton_Click(object sender, EventArgs e)
        {
            if (ManualTestAction == ManualTestStatus.none)
            {
                manualTestButton.Text = rm.GetString("Done");
                LogLineFromThread(rm.GetString("Start_Manual_Test"));
                stopManualTestThread = false;

                if (mainTabControl.SelectedIndex != 0)
                {
                    mainTabControl.SelectedIndex = 0;
                }

                enableTabChange = false;
                canConnectDisconnect = false;

                // The status is set before Start, for the same reason as in the automatic test.
                ManualTestAction = ManualTestStatus.starting;
                manualTestThread = new Thread(ManualTestThread)
                {
                    Name = "ManualTestThread", IsBackground = false, Priority = ThreadPriority.Normal
                };
                manualTestThread.Start();
                chartPanel.Visible = false;
                dualChartPanel.Visible = false;
                automaticTestPanel.Visible = false;
                // The automatic test is disabled while the manual test runs. The finishing branch
                // enables it again.
                automaticTestButton.Enabled = false;
                setMaxRpmButton.Visible = false;
                setMaxRpmPanel.Visible = false;
                manualTestPanel.Visible = true;
                manualTestControlsPanel.Visible = true;
            }
            else
            {
                // The finishing branch hides the test panels, builds the force-versus-RPM chart
                // from the two time charts, writes Excel output if enabled, and re-enables linking
                // and the automatic test.
                manualTestButton.Text = rm.GetString("Manual_Test");
                LogLineFromThread(rm.GetString("String28"));

                dualChartPanel.Visible = false;
                SlideoutPanel.Visible = false;
                manualTestPanel.Visible = false;
                manualTestControlsPanel.Visible = false;

                // Both time series need at least two points before they are combined by X value.
                // For example, a run that logged a single RPM sample skips the combination.
                if (forceTimeChartControl.Series[0].Points.Count > 1 && rpmTimeChartControl.Series[0].Points.Count > 1)
                {
                    CombineChartsbyXaxis(forceTimeChartControl, rpmTimeChartControl);
                    FitChartView(forceRpmChartControl);
                }

                // With fewer than two points, the force/RPM chart is emptied and Error1 is logged.
                // The max-RPM button appears only when there is a curve to use.
                if (forceRpmChartControl.Series[0].Points.Count > 1)
                {
                    FitChartView(forceRpmChartControl);
                    setMaxRpmButton.Visible = true;
                }
                else
                {
                    EmptyChartControl(forceRpmChartControl);
                    LogLineFromThread(rm.GetString("Error1"));
                }

                // An Excel file is written automatically only when data collection is enabled and
                // the combined chart has at least two points.
                if (settings.EnableDataCollection && forceRpmChartControl.Series[0].Points.Count > 1)
                {
                    OutputExcelFile();
                }

                chartPanel.Visible = true;
                canConnectDisconnect = true;
                automaticTestButton.Enabled = true;
                // The status ends as done rather than none.
                ManualTestAction = ManualTestStatus.done;
            }
        }

        /// <summary>
        /// Only enables or disables the three Excel fields. settings.EnableDataCollection is
        /// written in SaveSettingsButton_Click, not here.
        /// </summary>
        private void EnableDataCollectionCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as CheckBox)?.Checked ?? false)
            {
                excelFileNameTextBox.Enabled = true;
                excelFilePathTextBox.Enabled = true;
                browseExcelPathButton.Enabled = true;
            }
            else
            {
                excelFileNameTextBox.Enabled = false;
                excelFilePathTextBox.Enabled = false;
                browseExcelPathButton.Enabled = false;
            }
        }

        /// <summary>
        /// Checking the box enables the log fields and, if the file at logFileName does not yet
        /// exist, creates it with a header line (assembly name, machine name and serial number)
        /// followed by a blank line.
        /// </summary>
        private void WriteLogFileCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            if ((sender as CheckBox)?.Checked ?? false)
            {
                logFileNameTextBox.Enabled = true;
                logFilePathTextBox.Enabled = true;
                browseLogFilePathButton.Enabled = true;

                if (!File.Exists(logFileName))
                {
                    // StreamWriter with append true creates the file when it is missing and
                    // disposes it at the end of the using block, so nothing stays open.
                    using (var logFile = new StreamWriter(logFileName, true))
                    {
                        logFile.WriteLine(
                            Assembly.GetExecutingAssembly().GetName().Name + " for " + machineName + " - S/N : " +
                            serialNumber);
                        logFile.WriteLine();
                    }
                }
            }
            else
            {
                logFileNameTextBox.Enabled = false;
                logFilePathTextBox.Enabled = false;
                browseLogFilePathButton.Enabled = false;
            }

            // Unlike data collection, the log flag is written to settings immediately. It reaches
            // disk when settings.SaveSettings runs.
            settings.WriteLogFile = (sender as CheckBox)?.Checked ?? false;
        }

        /// <summary>
        /// Checks each enabled output's file name and folder. A failing field is focused, selected
        /// and given a tooltip for 10000 ms (10 s), and settings keep their old value for that
        /// field. A failure does not stop the method: later checks, unit changes and SaveSettings
        /// still run, and the last failing field ends up with focus.
        /// </summary>
        private void SaveSettingsButton_Click(object sender, EventArgs e)
        {
            var excelFileNameOk = false;
            var excelPathOk = false;
            var logFileNameOk = false;
            var logPathOk = false;

            var unitChanged = false;

            //Process Excel data collection
            if (enableDataCollectionCheckBox.Checked)
            {
                //Process filename for data collection to Excel worksheet.
                if (string.IsNullOrEmpty(excelFileNameTextBox.Text))
                {
                    excelFileNameTextBox.Focus();
                    excelFileNameTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    // The tooltip is placed a quarter of the box width in from the left and one
                    // box height down, so it appears just below the field.
                    var position = new Point(excelFileNameTextBox.Width / 4, excelFilePathTextBox.Height);
                    infoToolTip.Show(rm.GetString("string14"), excelFileNameTextBox, position, 10000);
                }
                else if (!CheckFileNameValidity(excelFileNameTextBox.Text, "xlsx"))
                {
                    excelFileNameTextBox.Focus();
                    excelFileNameTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    var position = new Point(excelFileNameTextBox.Width / 4, excelFilePathTextBox.Height);
                    infoToolTip.Show(rm.GetString("string12"), excelFileNameTextBox, position, 10000);
                }
                else
                {
                    // The name is stored only after it passes CheckFileNameValidity. An invalid
                    // entry leaves the earlier ExcelFileName in settings, and that earlier value
                    // is what gets saved.
                    settings.ExcelFileName = excelFileNameTextBox.Text;
                    excelFileNameOk = true;
                }

                //Process folder for Excel worksheet
                if (string.IsNullOrEmpty(excelFilePathTextBox.Text))
                {
                    excelFilePathTextBox.Focus();
                    excelFilePathTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    var position = new Point(excelFilePathTextBox.Width / 4, excelFilePathTextBox.Height);
                    infoToolTip.Show(rm.GetString("string13"), excelFilePathTextBox, position, 10000);
                }
                else
                {
                    settings.ExcelFilePath = excelFilePathTextBox.Text;
                    excelPathOk = true;
                }
            }

            //Process Logfile data collection
            if (writeLogFileCheckBox.Checked)
            {
                // This block runs whenever log file writing is checked, independent of the Excel
                // fields, so the log name and path are checked and stored before WriteLogFile
                // is saved below.
                if (string.IsNullOrEmpty(logFileNameTextBox.Text))
                {
                    logFileNameTextBox.Focus();
                    logFileNameTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    var position = new Point(logFileNameTextBox.Width / 2, logFileNameTextBox.Height);
                    infoToolTip.Show(rm.GetString("string14"), logFileNameTextBox, position, 10000);
                }
                else if (!CheckFileNameValidity(logFileNameTextBox.Text, "xlsx"))
                {
                    logFileNameTextBox.Focus();
                    logFileNameTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    var position = new Point(logFileNameTextBox.Width / 4, logFileNameTextBox.Height);
                    infoToolTip.Show(rm.GetString("string12"), logFileNameTextBox, position, 10000);
                }
                else
                {
                    settings.LogFileName = logFileNameTextBox.Text;
                    logFileNameOk = true;
                }

                if (string.IsNullOrEmpty(logFilePathTextBox.Text))
                {
                    logFilePathTextBox.Focus();
                    logFilePathTextBox.SelectAll();
                    infoToolTip.Active = true;
                    infoToolTip.IsBalloon = false;

                    var position = new Point(logFilePathTextBox.Width / 4, logFilePathTextBox.Height);
                    infoToolTip.Show(rm.GetString("string13"), logFilePathTextBox, position, 10000);
                }
                else
                {
                    settings.LogFilePath = logFilePathTextBox.Text;
                    logPathOk = true;
                }

                // logFileName is rebuilt only when both the name and the folder were accepted.
                // Path.ChangeExtension forces the extension to txt; for example, folder "D:\data"
                // with name "run1.xlsx" or "run1" both give "D:\data\run1.txt".
                if (logFileNameOk && logPathOk)
                {
                    logFileName = Path.ChangeExtension(Path.Combine(settings.LogFilePath, settings.LogFileName), "txt");

                    // The header is written only for a new file, so saving again with an existing
                    // log does not add a second header.
                    if (!File.Exists(logFileName))
                    {
                        using (var logFile = new StreamWriter(logFileName, true))
                        {
                            logFile.WriteLine(
                                Assembly.GetExecutingAssembly().GetName().Name + " for " + machineName + " - S/N : " +
                                serialNumber);
                            logFile.WriteLine();
                        }
                    }
                }
            }

            //Detect if any selected units or always on top has changed and update accordingly
            if (newtonRadioButton.Checked && settings.SensorUnits != Units.N)
            {
                LogLineFromThread(rm.GetString("String59"));

                if (ChangeUnits(Units.N))
                {
                    settings.SensorUnits = Units.N;
                    PrevSystemUnits = Units.N;
                    unitChanged = true;
                }
            }
            else if (kiloRadioButton.Checked && settings.SensorUnits != Units.kgf)
            {
                LogLineFromThread(rm.GetString("String59"));

                if (ChangeUnits(Units.kgf))
                {
                    settings.SensorUnits = Units.kgf;
                    PrevSystemUnits = Units.kgf;
                    unitChanged = true;
                }
            }
            else if (poundRadioButton.Checked && settings.SensorUnits != Units.lbf)
            {
                LogLineFromThread(rm.GetString("String59"));

                if (ChangeUnits(Units.lbf))
                {
                    settings.SensorUnits = Units.lbf;
                    PrevSystemUnits = Units.lbf;
                    unitChanged = true;
                }
            }

            // The same fixed command string is sent to the sensor on every save while the link is
            // connected, whether or not any setting changed.
            if (LinkAction == LinkStatus.connected)
            {
                SensorCommand("C00001M00000V00001E");
            }

            // Prevent during a change to metric to see the radio button change from current value set and change it to
            // a different value before ChangeUnits has a chance to adjust the values scaling
            if (!unitChanged)
            {
                // Runs when no unit change succeeded, either because none was requested or because
                // ChangeUnits returned false. For example, choosing lbf while N is stored and
                // ChangeUnits failing puts the check back on the N button.
                switch (settings.SensorUnits)
                {
#pragma warning disable SA1503 // Braces should not be omitted
                    case Units.N:
                        newtonRadioButton.Checked = true;
                        break;
                    case Units.kgf:
                        kiloRadioButton.Checked = true;
                        break;
                    case Units.lbf:
                        poundRadioButton.Checked = true;
                        break;
#pragma warning restore SA1503 // Braces should not be omitted
                }
            }

            // Always-on-top is applied to the window right away as well as stored.
            settings.AlwaysOnTop = alwaysOnTopCheckBox.Checked;
            TopMost = alwaysOnTopCheckBox.Checked;

            settings.EnableDataCollection = enableDataCollectionCheckBox.Checked;

            // The && chain short-circuits: the Yes/No question appears only when data collection
            // is on and the force/RPM chart has at least two points.
            if (settings.EnableDataCollection && forceRpmChartControl.Series[0].Points.Count > 1 &&
                MessageBox.Show(rm.GetString("Message1"), rm.GetString("Message2"), MessageBoxButtons.YesNo) ==
                DialogResult.Yes)
            {
                OutputExcelFile();
            }

            settings.WriteLogFile = writeLogFileCheckBox.Checked;

            // Every setting is persisted here, including fields whose validation failed above,
            // which keep their previous values.
            settings.SaveSettings();

            LogLineFromThread(rm.GetString("String32"));
        }

        /// <summary>
        /// Typing in any of the four file fields hides that field's validation tooltip.
        /// </summary>
        private void LogFileNameTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            infoToolTip.Hide(sender as TextBox);
        }

        private void LogFilePathTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            infoToolTip.Hide(sender as TextBox);
        }

        private void ExcelFileNameTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            infoToolTip.Hide(sender as TextBox);
        }

        private void ExcelFilePathTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            infoToolTip.Hide(sender as TextBox);
        }

        /// <summary>
        /// The click handler flips Checked itself, and the code after each flip treats the new
        /// value as the request: true means connect, false means disconnect. The simulation branch
        /// repeats the guard but connects at once without a port or worker.
        /// </summary>
        private void LinkOnOffCheckBox_Click(object sender, EventArgs e)
        {
            if (!sensorSimulation)
            {
                // canConnectDisconnect is cleared when a test starts. While it is false, clicking
                // a checked box only logs Error10 and keeps the box checked, so the link cannot be
                // switched off during a test.
                if (!canConnectDisconnect && linkOnOffCheckBox.Checked)
                {
                    LogLineFromThread(rm.GetString("Error10"));
                    linkOnOffCheckBox.Checked = true;
                }
                else
                {
                    linkOnOffCheckBox.Checked = !linkOnOffCheckBox.Checked;

                    if (linkOnOffCheckBox.Checked)
                    {
                        bluetoothPictureBox.Image =
                            Resources.Bluetooth_logo___Connecting;

                        // Only an empty port name triggers SensorDiscovery. A null ComPortName
                        // makes ?.Length null, which does not equal 0.
                        if (settings.ComPortName?.Length == 0)
                        {
                            this.SensorDiscovery(rm);
                        }

                        // The name is checked again after discovery. If it is still empty,
                        // canConnect is false and no connection is attempted.
                        if (settings.ComPortName != string.Empty)
                        {
                            settings.SaveSettings();
                            canConnect = true;
                            LinkAction = LinkStatus.openPort;
                            connectionCounter = 0;

                            // The worker and its handlers are created once and reused, so repeated
                            // connects do not add duplicate DoWork or RunWorkerCompleted
                            // subscriptions.
                            if (sensorConnectionWorker == null)
                            {
                                sensorConnectionWorker = new BackgroundWorker();
                                sensorConnectionWorker.DoWork += SensorConnectionWorker_DoWork;
                                sensorConnectionWorker.RunWorkerCompleted += SensorConnectionWorker_RunWorkerCompleted;
                                sensorConnectionWorker.WorkerSupportsCancellation = true;
                                sensorConnectionWorker.WorkerReportsProgress = true;
                            }

                            // RunWorkerAsync throws InvalidOperationException when the worker is
                            // already busy, so a running connection worker is left alone.
                            if (!sensorConnectionWorker.IsBusy)
                            {
                                sensorConnectionWorker.RunWorkerAsync();
                            }
                        }
                        else
                        {
                            canConnect = false;
                        }
                    }
                    else
                    {
                        // Disconnecting only records LinkStatus.disconnect and resets the counter.
                        // No port is closed in this method.
                        LinkAction = LinkStatus.disconnect;
                        connectionCounter = 0;
                    }
                }
            }
            else
            {
                if (!canConnectDisconnect && linkOnOffCheckBox.Checked)
                {
                    LogLineFromThread(rm.GetString("Error10"));
                    linkOnOffCheckBox.Checked = true;
                }
                else
                {
                    linkOnOffCheckBox.Checked = !linkOnOffCheckBox.Checked;

                    if (linkOnOffCheckBox.Checked)
                    {
                        bluetoothPictureBox.Image =
                            Resources.Bluetooth_logo___Connecting;

                        // In simulation the port name is always "COM1", so the following empty
                        // check always passes.
                        settings.ComPortName = "COM1";
                        if (settings.ComPortName != string.Empty)
                        {
                            settings.SaveSettings();
                            canConnect = true;
                            // LinkAction passes through connected and ends at setInitialUnits a
                            // few lines below. runSimulatedTest stays false until
                            // StartAutomaticTestButton_Click sets it.
                            LinkAction = LinkStatus.connected;
                            connectionCounter = 0;
                            runSimulatedTest = false;
                            SensorSimulationTimer.Enabled = true;
                            updateRealtimeValuesTimer.Start();
                            linkOnOffCheckBox.BackColor = Color.Green;
                            linkOnOffCheckBox.Text = rm.GetString("Connected");
                            bluetoothPictureBox.Image = Resources.Bluetooth_logo___ON;

                            // The test buttons are enabled only when no test has blocked
                            // connecting or disconnecting.
                            if (canConnectDisconnect)
                            {
                                automaticTestButton.Enabled = true;
                                manualTestButton.Enabled = true;
                            }

                            if (automaticTestPanel.Visible || manualTestPanel.Visible)
                            {
                                startAutomaticTestButton.Enabled = true;
                                manualTestStartReadyButton.Enabled = true;
                            }

                            realtimeGripForceTextBox.Text = "0";
                            realtimeRPMtextBox.Text = "0";
                            LogLineFromThread(rm.GetString("Sensor_succesfully_connected"));
                            LogLineFromThread(rm.GetString("sensor_resetting"));
                            // All sensor counters start from zero for the new simulated link.
                            connectionCounter = 0;
                            sensorAliveCounter = 0;
                            changeUnitCounter = 0;
                            sensorResetCounter = 0;

                            LogLineFromThread(rm.GetString("String46") + settings.SensorUnits.ToString());
                            LinkAction = LinkStatus.setInitialUnits;
                        }
                        else
                        {
                            canConnect = false;
                        }
                    }
                    else
                    {
                        LinkAction = LinkStatus.disconnect;
                        connectionCounter = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Second step of an automatic test, after StartTestButton_Click has started the thread. It
        /// swaps the setup panel for the chart, rewinds simulated data to index 0 when simulating,
        /// and sets the state to readyForDataCollection.
        /// </summary>
        private void StartAutomaticTestButton_Click(object sender, EventArgs e)
        {
            automaticTestPanel.Visible = false;
            chartPanel.Visible = true;

            if (sensorSimulation)
            {
                simDataIndex = 0;
                runSimulatedTest = true;
            }

            AutomaticTestAction = AutomaticTestStatus.readyForDataCollection;
        }

        /// <summary>
        /// Mouse-wheel zoom that sets the axis minimum and maximum directly. Each side moves by 1%
        /// of the data range and shifts by a twelfth of the distance between the view centre and
        /// the cursor. For example, with X data 0..5000 (step 50), view 0..1000 and the cursor at
        /// 200, the shift is (500 − 200) / 12 = 25. Zooming in gives 25..925, which moves the view
        /// towards the cursor; zooming out gives −25..1075.
        /// </summary>
        private void ForceRpmChartControl_MouseWheel(object sender, MouseEventArgs e)
        {
            var chart = sender as Chart;

            // At least two points are needed so the data range and the view are defined.
            if (chart.Series[0].Points.Count > 1)
            {
                try
                {
                    // Data extents and the cursor position are cast to int, which truncates; for
                    // example, 12.7 becomes 12.
                    var minXPos = (int) chart.Series[0].Points.FindMinByValue("X").XValue;
                    var minYPos = (int) chart.Series[0].Points.FindMinByValue("Y1").YValues[0];
                    var maxYPos = (int) chart.Series[0].Points.FindMaxByValue("Y1").YValues[0];
                    var maxXPos = (int) chart.Series[0].Points.FindMaxByValue("X").XValue;

                    var viewXmin = chart.ChartAreas[0].AxisX.ScaleView.ViewMinimum;
                    var viewXmax = chart.ChartAreas[0].AxisX.ScaleView.ViewMaximum;
                    var viewYmin = chart.ChartAreas[0].AxisY.ScaleView.ViewMinimum;
                    var viewYmax = chart.ChartAreas[0].AxisY.ScaleView.ViewMaximum;

                    var xPos = (int) chart.ChartAreas[0].AxisX.PixelPositionToValue(e.Location.X);
                    var yPos = (int) chart.ChartAreas[0].AxisY.PixelPositionToValue(e.Location.Y);

                    var xMaxMinimum = Math.Abs(maxXPos - minXPos) / 100.0;
                    var yMaxMinimum = Math.Abs(maxYPos - minYPos) / 100.0;

                    var minLineDeltaX = ((viewXmax + viewXmin) / 2 - xPos) / 12;
                    var minLineDeltaY = ((viewYmax + viewYmin) / 2 - yPos) / 12;

                    // A negative Delta (wheel turned towards the user) widens the view.
                    if (e.Delta < 0)
                    {
                        chart.ChartAreas[0].AxisX.Minimum = viewXmin + minLineDeltaX - xMaxMinimum;
                        chart.ChartAreas[0].AxisX.Maximum = viewXmax + minLineDeltaX + xMaxMinimum;
                        chart.ChartAreas[0].AxisY.Minimum = viewYmin + minLineDeltaY - yMaxMinimum;
                        chart.ChartAreas[0].AxisY.Maximum = viewYmax + minLineDeltaY + yMaxMinimum;
                    }
                    else if (viewXmax - viewXmin > 10 && viewYmax - viewYmin > 10)
                    {
                        chart.ChartAreas[0].AxisX.Minimum = viewXmin - minLineDeltaX + xMaxMinimum;
                        chart.ChartAreas[0].AxisX.Maximum = viewXmax - minLineDeltaX - xMaxMinimum;
                        chart.ChartAreas[0].AxisY.Minimum = viewYmin - minLineDeltaY + yMaxMinimum;
                        chart.ChartAreas[0].AxisY.Maximum = viewYmax - minLineDeltaY - yMaxMinimum;
                    }
                    else
                    {
                        LogLineFromThread(rm.GetString("no_zoom"));
                    }
                }
                catch (Exception)
                {
                    LogLineFromThread(rm.GetString("String29"));
                }
            }
        }
    }
#pragma warning restore SA1010 // Opening square brackets should be spaced correctly
}
