/*
 * Event handlers for the main form. Clicks on the three charts turn a clicked point into a
 * selected force and RPM, which are stored in settings and copied into the max-RPM text box used
 * by the set-max-RPM panel. Tab switching, custom tab drawing, form load and form close read and
 * write the shared settings object. Saving spindle gear RPM limits runs a validation pass that
 * depends on the machine type and the selected gear counts. The automatic-test panel is filled
 * from settings and saved back before the test status is set to preparing the machine.
 */
using System;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Resources;
using System.Text;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using MathNet.Numerics.Statistics;
using Lorvelio.CLCMDAPI;
using Lorvelio.CLDATAPI;
using Lorvelio.CMDATAPI;
using Button = System.Windows.Forms.Button;
using TextBox = System.Windows.Forms.TextBox;

namespace LanleRio
{
    public partial class MainForm : System.Windows.Forms.Form
    {
		#region Events

		/// <summary>
		/// Handles a click on the force-versus-RPM chart. When callouts are allowed and the click
		/// hits a data point, the callout is shown and the click position becomes the selected
		/// force and RPM. A click on anything else, or any click while callouts are disabled,
		/// removes the callout.
		/// </summary>
		private void ForceRpmChartControl_MouseClick(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            if (allowCallouts == true)
            {
                // The hit test tells whether the click landed on a data point rather than on an
                // axis, the background or the legend.
                HitTestResult Result = (sender as Chart)?.HitTest(e.X, e.Y);
                ChartArea Area = (sender as Chart)?.ChartAreas[0];

                if (Result.ChartElementType == ChartElementType.DataPoint)
                {
                    // PixelPositionToValue converts the mouse position, not the hit point's own
                    // values, into axis units. The stored pair is therefore the clicked spot,
                    // which can sit slightly off the plotted point. Here X is RPM and Y is force.
                    double X = Area.AxisX.PixelPositionToValue(e.X);
                    double Y = Area.AxisY.PixelPositionToValue(e.Y);
                    ForceRpmChartShowCallout(X, Y);
                    settings.SelectedForce = Y;
                    settings.SelectedRPM = X;
                    // Math.Floor drops the fraction before the value is shown, so a selected RPM
                    // of 1234.7 appears as "1234".
                    useValuesMaxRPMtextBox.Text = Math.Floor(settings.SelectedRPM).ToString();

                }
                else
                {
                    ForceRpmChartTurnOffCallout();
                }
            }
            else
            {
                ForceRpmChartTurnOffCallout();
            }
        }

        /// <summary>
        /// Handles a click on the force-versus-time chart. The force comes from the click's Y
        /// value. The RPM at the same moment is read from the RPM-versus-time chart, so both
        /// selected values describe one instant of the test.
        /// </summary>
        private void ForceTimeChartControl_MouseClick(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            if (allowCallouts == true)
            {
                HitTestResult Result = (sender as Chart)?.HitTest(e.X, e.Y);
                ChartArea Area = (sender as Chart)?.ChartAreas[0];
                double X;
                double Y;
                if (Result.ChartElementType == ChartElementType.DataPoint)
                {
                    X = Area.AxisX.PixelPositionToValue(e.X);
                    Y = Area.AxisY.PixelPositionToValue(e.Y);
                    double dataPointRPM;
                    try
                    {
                        // The clicked time is passed through RoundUpToSamplingInterval before it
                        // is matched against the X values of the first RPM series. An exact match
                        // is needed because FindByValue compares values for equality.
                        dataPointRPM = rpmTimeChartControl.Series[0].Points.FindByValue(RoundUpToSamplingInterval(X), "X").YValues[0];
                        settings.SelectedRPM = dataPointRPM;
                    }
                    catch
                    {
                        // If no RPM point matches the time, the lookup throws and the selected RPM
                        // falls back to 0. The text box below then shows "0".
                        settings.SelectedRPM = 0;
                    }
                    settings.SelectedForce = Y;
                    // The callout is shown after both settings values are updated.
                    ForceTimeChartShowCallout(X, Y);
                    useValuesMaxRPMtextBox.Text = Math.Floor(settings.SelectedRPM).ToString();
                }
                else
                {
                    // Both time charts share this turn-off call, while the force-versus-RPM chart
                    // uses its own.
                    ForceRpmTimeChartTurnOffCallout();
                }
            }
            else
            {
                ForceRpmTimeChartTurnOffCallout();
            }
        }

        /// <summary>
        /// Mirror of the force-versus-time handler with the roles swapped. The click's Y value is
        /// the RPM, and the force at the same time is looked up on the force-versus-time chart.
        /// </summary>
        private void RpmTimeChartControl_MouseClick(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            if (allowCallouts == true)
            {
                HitTestResult Result = (sender as Chart)?.HitTest(e.X, e.Y);
                ChartArea Area = (sender as Chart)?.ChartAreas[0];
                double X;
                double Y;
                if (Result.ChartElementType == ChartElementType.DataPoint)
                {
                    X = Area.AxisX.PixelPositionToValue(e.X);
                    Y = Area.AxisY.PixelPositionToValue(e.Y);
                    double dataPointForce;
                    try
                    {
                        // The clicked time is aligned with RoundUpToSamplingInterval so it can
                        // match an X value in the first force series exactly.
                        dataPointForce = forceTimeChartControl.Series[0].Points.FindByValue(RoundUpToSamplingInterval(X), "X").YValues[0];
                        settings.SelectedForce = dataPointForce;
                    }
                    catch
                    {
                        // With no matching force point, the selected force is reset to 0. The RPM
                        // is still taken from the click.
                        settings.SelectedForce = 0;
                    }
                    settings.SelectedRPM = Y;
                   RpmTimeChartShowCallout(X, Y);
                    useValuesMaxRPMtextBox.Text = Math.Floor(settings.SelectedRPM).ToString();
                }
                else
                {
                    ForceRpmTimeChartTurnOffCallout();
                }
            }
            else
            {
                ForceRpmTimeChartTurnOffCallout();
            }
        }

        /// <summary>
        /// Owner-draws each tab header. Unselected tabs are light gray with regular 9 pt text. The
        /// selected tab is yellow with bold 10 pt text and is drawn taller.
        /// </summary>
        private void MainTabControl_DrawItem(object sender, DrawItemEventArgs e)
        {
            TabControl tabControl = sender as TabControl;
            TabPage myTabPage = tabControl.TabPages[e.Index];


            // Two copies of the tab bounds are kept. r may be enlarged for the background fill,
            // while oRectangle keeps the original bounds so the text stays centred on the
            // unenlarged tab.
            Rectangle r = tabControl.GetTabRect(e.Index);
            Rectangle oRectangle = tabControl.GetTabRect(e.Index);
            Rectangle displayRectangle = tabControl.DisplayRectangle;
            FontStyle fontStyle = FontStyle.Regular;
            float fontSize = 9;

            SolidBrush sBrush = new SolidBrush(Color.LightGray);
            SolidBrush tBrush = new SolidBrush(Color.Black);

            StringFormat sFormat = new StringFormat();
            sFormat.Alignment = StringAlignment.Center;
            sFormat.LineAlignment = StringAlignment.Center;

            if (Convert.ToBoolean(e.State & DrawItemState.Selected))
            {
                sBrush.Color = Color.Yellow;
                tBrush.Color = Color.Black;
                // The selected tab's fill grows by 6 px in height and moves up by 3 px, so it
                // extends 3 px above and 3 px below its normal bounds. For a 20 px tall tab at Y =
                // 2, the fill covers Y = -1 to 25.
                r.Size = new Size(r.Width, r.Height + 6);
                r.Y -= 3;
                fontStyle = FontStyle.Bold;
                fontSize = 10;
            }

            e.Graphics.FillRectangle(sBrush, r);
            Font tFont = new Font("Microsoft Sans Serif", fontSize, fontStyle, GraphicsUnit.Point, ((byte)(0)));
            e.Graphics.DrawString(myTabPage.Text, tFont, tBrush, oRectangle, sFormat);
            e.Graphics.ResetTransform();
            sBrush.Dispose();
            tBrush.Dispose();
        }

        /// <summary>
        /// Runs when the user switches tabs. Opening the machine tab prepares its controls. Opening
        /// the settings tab copies the current settings into the settings controls, so they show
        /// the stored values rather than earlier edits.
        /// </summary>
        private void MainTabControl_SelectedIndexChanged(object sender, EventArgs e)
        {
            if ((sender as TabControl)?.SelectedTab.Name == "machineTabPage")
            {
                PrepareMachineTabPage();
            }
            else if ((sender as TabControl)?.SelectedTab.Name == "settingsTabPage")
            {
                // The sensor unit picks both the force axis title on the force-versus-RPM chart
                // and which unit radio button is checked. A unit outside these three cases changes
                // neither.
                switch (settings.SensorUnits)
                {
                    case (MainForm.Units.N):
                        forceRpmChartControl.ChartAreas[0].AxisY.Title = rm.GetString("ForceN");
                        newtonRadioButton.Checked = true;
                        break;
                    case (MainForm.Units.kgf):
                        forceRpmChartControl.ChartAreas[0].AxisY.Title = rm.GetString("ForceKgf");
                        kiloRadioButton.Checked = true;
                        break;
                    case (MainForm.Units.lbf):
                        forceRpmChartControl.ChartAreas[0].AxisY.Title = rm.GetString("ForceLbf");
                        poundRadioButton.Checked = true;
                        break;
                }

                alwaysOnTopCheckBox.Checked = settings.AlwaysOnTop;
                excelFileNameTextBox.Text = settings.ExcelFileName;
                excelFilePathTextBox.Text = settings.ExcelFilePath;
                logFileNameTextBox.Text = settings.LogFileName;
                logFilePathTextBox.Text = settings.LogFilePath;
                enableDataCollectionCheckBox.Checked = settings.EnableDataCollection;
                writeLogFileCheckBox.Checked = settings.WriteLogFile;
            }
        }

        /// <summary>
        /// Validates the spindle gear RPM entries and, when they pass, stores every gear limit and
        /// saves the settings. Each side has two kinds of check. The gear check runs
        /// CompareStringsAsNumbers over the max-RPM texts of all used gears in gear order. The RPM
        /// check runs it over each used gear's min and max pair. A one-gear side instead only needs
        /// a non-empty spindle max RPM. On failure, a resource message chosen by which check failed
        /// is shown in the machine message label.
        /// </summary>
        private void SaveMachineParButton_Click(object sender, EventArgs e)
        {
            bool leftGearsCorrect = false;
            bool leftRpmCorrect = false;
            bool rightGearsCorrect = false;
            bool rightRpmCorrect = false;
            bool leftConfigOK = false;
            bool rightConfigOk = false;
            bool configOk = false;

            // This flag is only set when exactly one gear is selected and the spindle max RPM box
            // is not empty. For multi-gear setups it stays false and the gear and RPM flags are
            // used instead.
            if (leftMainSpindeMaxRPMtextBox.Text != string.Empty && leftMainGear1radioButton.Checked)
            {
                leftConfigOK = true;
            }

            if (rightSubSpindeMaxRPMtextBox.Text != string.Empty && rightSubGear1radioButton.Checked)
            {
                rightConfigOk = true;
            }


            // Only one of the gear 2, 3 or 4 branches runs. With one gear selected, the left gear
            // and RPM flags stay false.
            if (leftMainGear2radioButton.Checked == true)
            {
                if (CompareStringsAsNumbers(gear1maxRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text))
                {
                    leftGearsCorrect = true;
                }
                if (
                    CompareStringsAsNumbers(gear1minRPMleftTextBox.Text, gear1maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear2minRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text)
                   )
                {
                    leftRpmCorrect = true;
                }
            }

            else if (leftMainGear3radioButton.Checked == true)
            {
                if (
                    CompareStringsAsNumbers(gear1maxRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text, gear3maxRPMleftTextBox.Text)
                    )
                {
                    leftGearsCorrect = true;
                }
                if (
                    CompareStringsAsNumbers(gear1minRPMleftTextBox.Text, gear1maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear2minRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear3minRPMleftTextBox.Text, gear3maxRPMleftTextBox.Text)
                   )
                {
                    leftRpmCorrect = true;
                }
            }

            else if (leftMainGear4radioButton.Checked == true)
            {
                if (
                    CompareStringsAsNumbers(gear1maxRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text, gear3maxRPMleftTextBox.Text, gear4maxRPMleftTextBox.Text)
                    )
                {
                    leftGearsCorrect = true;
                }
                if (
                    CompareStringsAsNumbers(gear1minRPMleftTextBox.Text, gear1maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear2minRPMleftTextBox.Text, gear2maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear3minRPMleftTextBox.Text, gear3maxRPMleftTextBox.Text) &&
                    CompareStringsAsNumbers(gear4minRPMleftTextBox.Text, gear4maxRPMleftTextBox.Text)
                   )
                {
                    leftRpmCorrect = true;
                }
            }
            // The right, or sub, spindle is checked only for the machine types listed here. On the
            // other types both right-side flags stay false.
            if ((Machine == MachineType.lathe1T2SP) || (Machine == MachineType.lathe2SP) || (Machine == MachineType.lathe2T2SP) || (Machine == MachineType.lathe3T2SP))
            {
                if (rightSubGear2radioButton.Checked == true)
                {
                    if (
                        CompareStringsAsNumbers(gear1maxRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text)
                        )
                    {
                        rightGearsCorrect = true;
                    }
                    if (
                        CompareStringsAsNumbers(gear1minRPMrightTextBox.Text, gear1maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear2minRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text))
                    {
                        rightRpmCorrect = true;
                    }
                }

                else if (rightSubGear3radioButton.Checked == true)
                {
                    if (
                        CompareStringsAsNumbers(gear1maxRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text, gear3maxRPMrightTextBox.Text)
                        )
                    {
                        rightGearsCorrect = true;
                    }
                    if (
                        CompareStringsAsNumbers(gear1minRPMrightTextBox.Text, gear1maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear2minRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear3minRPMrightTextBox.Text, gear3maxRPMrightTextBox.Text)
                       )
                    {
                        rightRpmCorrect = true;
                    }
                }

                else if (rightSubGear4radioButton.Checked == true)
                {
                    if (
                        CompareStringsAsNumbers(gear1maxRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text, gear3maxRPMrightTextBox.Text, gear4maxRPMrightTextBox.Text)
                        )
                    {
                        rightGearsCorrect = true;
                    }
                    if (
                        CompareStringsAsNumbers(gear1minRPMrightTextBox.Text, gear1maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear2minRPMrightTextBox.Text, gear2maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear3minRPMrightTextBox.Text, gear3maxRPMrightTextBox.Text) &&
                        CompareStringsAsNumbers(gear4minRPMrightTextBox.Text, gear4maxRPMrightTextBox.Text)
                       )
                    {
                        rightRpmCorrect = true;
                    }
                }
            }

            // Machines without a sub spindle are validated on the left side alone, so right-side
            // entries do not matter for the decision.
            if ((Machine == MachineType.lathe1T1SP) || (Machine == MachineType.lathe2T1SP)) // 2 axis, 1 SP (No Sub SP)
            {
                if (leftMainGear1radioButton.Checked == true)
                {
                    if (leftConfigOK)
                    {
                        configOk = true;
                    }
                    else
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error10");
                    }
                }

                else
                {
                    if (leftRpmCorrect && leftGearsCorrect)
                    {
                        configOk = true;
                    }
                    else if (!leftRpmCorrect)
                    {
                        // The RPM check is reported before the gear check here. The two-spindle
                        // branches below report the gear checks first.
                        machineMessageLabel.Text = rm.GetString("RPM_error20");
                    }
                    else
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error30");
                    }
                }

            }

            else
            {
                // With two spindles there are four combinations of single-gear and multi-gear
                // sides, and each is handled separately. On the lathe2SP type every message uses a
                // different resource key from the other two-spindle types.
                if (leftMainGear1radioButton.Checked == true && rightSubGear1radioButton.Checked == true)
                {
                    if (leftConfigOK && rightConfigOk)
                    {
                        configOk = true;
                    }
                    else if (!leftConfigOK)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error13");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error11");
                        }
                    }
                    else if (Machine == MachineType.lathe2SP)
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error14");
                    }
                    else
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error12");
                    }
                }

                else if (leftMainGear1radioButton.Checked == false && rightSubGear1radioButton.Checked == false)
                {
                    // Failures are reported one at a time, in this order: left gears, right gears,
                    // left RPM, then right RPM. Only the first failing check is shown.
                    if (leftRpmCorrect && leftGearsCorrect && rightRpmCorrect && rightGearsCorrect)
                    {
                        configOk = true;
                    }
                    else if (!leftGearsCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error33");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error31");
                        }
                    }
                    else if (!rightGearsCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error34");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error32");
                        }
                    }
                    else if (!leftRpmCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error23");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error21");
                        }
                    }
                    else
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error24");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error22");
                        }
                    }
                }

                else if (leftMainGear1radioButton.Checked == false && rightSubGear1radioButton.Checked == true)
                {
                    // The left side is multi-gear and the right side is single-gear. The right
                    // side fails only when its max RPM box is empty.
                    if (leftRpmCorrect && leftGearsCorrect && rightConfigOk)
                    {
                        configOk = true;
                    }
                    else if (!leftGearsCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error33");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error31");
                        }
                    }
                    else if (!leftRpmCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error23");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error21");
                        }
                    }
                    else if (Machine == MachineType.lathe2SP)
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error14");
                    }
                    else
                    {
                        machineMessageLabel.Text = rm.GetString("RPM_error12");
                    }
                }

                else if (leftMainGear1radioButton.Checked == true && rightSubGear1radioButton.Checked == false)
                {
                    // The left side is single-gear and the right side is multi-gear, so the left
                    // side only needs its max RPM filled in.
                    if (leftConfigOK && rightRpmCorrect && rightGearsCorrect)
                    {
                        configOk = true;
                    }
                    else if (!leftConfigOK)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error13");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error11");
                        }
                    }
                    else if (!rightGearsCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error34");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error32");
                        }
                    }
                    else if (!rightRpmCorrect)
                    {
                        if (Machine == MachineType.lathe2SP)
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error24");
                        }
                        else
                        {
                            machineMessageLabel.Text = rm.GetString("RPM_error22");
                        }
                    }
                }
            }

            // Nothing below runs on a failed validation, so settings stay unchanged and the
            // message label explains why.
            if (configOk)
            {
                // When none of gears 1 to 3 is checked, the gear count defaults to 4. The same
                // rule applies on the right side.
                if (leftMainGear1radioButton.Checked == true)
                {
                    settings.LeftGearNum = 1;
                }
                else if (leftMainGear2radioButton.Checked == true)
                {
                    settings.LeftGearNum = 2;
                }
                else if (leftMainGear3radioButton.Checked == true)
                {
                    settings.LeftGearNum = 3;
                }
                else
                {
                    settings.LeftGearNum = 4;
                }
                if (rightSubGear1radioButton.Checked == true)
                {
                    settings.RightGearNum = 1;
                }
                else if (rightSubGear2radioButton.Checked == true)
                {
                    settings.RightGearNum = 2;
                }
                else if (rightSubGear3radioButton.Checked == true)
                {
                    settings.RightGearNum = 3;
                }
                else
                {
                    settings.RightGearNum = 4;
                }

                if (settings.FirstRun == true)
                {
                    settings.FirstRun = false;
                }
                // All eighteen boxes are converted, including those for unused gears and, on
                // single-spindle machines, the right side. Convert.ToInt32 throws on empty or
                // non-numeric text, so every box must hold an integer string when this point is
                // reached.
                settings.LeftMainSpindleMaxRPM = Convert.ToInt32(leftMainSpindeMaxRPMtextBox.Text);
                settings.Gear1leftMinRPM = Convert.ToInt32(gear1minRPMleftTextBox.Text);
                settings.Gear2leftMinRPM = Convert.ToInt32(gear2minRPMleftTextBox.Text);
                settings.Gear3leftMinRPM = Convert.ToInt32(gear3minRPMleftTextBox.Text);
                settings.Gear4leftMinRPM = Convert.ToInt32(gear4minRPMleftTextBox.Text);
                settings.Gear1leftMaxRPM = Convert.ToInt32(gear1maxRPMleftTextBox.Text);
                settings.Gear2leftMaxRPM = Convert.ToInt32(gear2maxRPMleftTextBox.Text);
                settings.Gear3leftMaxRPM = Convert.ToInt32(gear3maxRPMleftTextBox.Text);
                settings.Gear4leftMaxRPM = Convert.ToInt32(gear4maxRPMleftTextBox.Text);

                settings.RightSubSpindleMaxRPM = Convert.ToInt32(rightSubSpindeMaxRPMtextBox.Text);
                settings.Gear1rightMinRPM = Convert.ToInt32(gear1minRPMrightTextBox.Text);
                settings.Gear2rightMinRPM = Convert.ToInt32(gear2minRPMrightTextBox.Text);
                settings.Gear3rightMinRPM = Convert.ToInt32(gear3minRPMrightTextBox.Text);
                settings.Gear4rightMinRPM = Convert.ToInt32(gear4minRPMrightTextBox.Text);
                settings.Gear1rightMaxRPM = Convert.ToInt32(gear1maxRPMrightTextBox.Text);
                settings.Gear2rightMaxRPM = Convert.ToInt32(gear2maxRPMrightTextBox.Text);
                settings.Gear3rightMaxRPM = Convert.ToInt32(gear3maxRPMrightTextBox.Text);
                settings.Gear4rightMaxRPM = Convert.ToInt32(gear4maxRPMrightTextBox.Text);

                settings.SaveSettings();
                LogLine(rm.GetString("String11"));
                // Tab changes are turned on after the first successful save and are never turned
                // off here.
                if (enableTabChange == false)
                {
                    enableTabChange = true;
                }
            }

        }

        /// <summary>
        /// Turns the chart toolbar buttons into key presses for the force-versus-RPM chart's key
        /// handler, so buttons and keyboard share one zoom and pan path. The button's Tag picks the
        /// key: PageUp and PageDown zoom, Home shows everything, and the arrow keys pan.
        /// </summary>
        private void ChartViewControls_Click(object sender, EventArgs e)
        {
            // Keys.Alt is the fallback for an unknown or missing Tag. The key handler then
            // receives a key that is not in this mapping.
            Keys v = Keys.Alt;
            switch ((string)(sender as Button)?.Tag)
            {
                case "zoomIn": // Zoom-In the chart on active chart area
                    v = Keys.PageUp;
                    break;
                case "zoomOut":
                    v = Keys.PageDown;
                    break;
                case "zoomAll":
                    v = Keys.Home;
                    break;
                case "panLeft":
                    v = Keys.Left;
                    break;
                case "panRight":
                    v = Keys.Right;
                    break;
                case "panUp":
                    v = Keys.Up;
                    break;
                case "panDown":
                    v = Keys.Down;
                    break;
            }

            KeyEventArgs ev = new KeyEventArgs(v);
            ForceRpmChartControl_KeyUp(forceRpmChartControl, ev);
        }

        /// <summary>
        /// Releases the machine API in OSP mode, closes the serial port, stops the realtime timer
        /// and saves the window size and position. These steps run on every close attempt,
        /// including ones that are cancelled below.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (appMode == AppMode.OSPmode)
            {
                DisposeOSPapi();
            }
            if (serialPort.IsOpen)
            {
                // Both buffers are discarded before Close, so pending bytes are dropped rather
                // than processed.
                serialPort.DiscardInBuffer();
                serialPort.DiscardOutBuffer();
                serialPort.Close();
            }
            updateRealtimeValuesTimer.Stop();
            settings.MainFormHeight = Height;
            settings.MainFormWidth = Width;
            settings.MainFormXloc = Left;
            settings.MainFormYloc = Top;
            settings.SaveSettings();
            // While a test thread is still alive, the close is cancelled and that thread's stop
            // flag is set. closeForm is set so that the next close attempt skips this block and
            // the form closes.
            if (!closeForm)
            {
                if (automaticTestThread?.IsAlive == true)
                {
                    stopAutomaticTestThread = true;
                    closeForm = true;
                    e.Cancel = true;
                }

                if (manualTestThread?.IsAlive == true)
                {
                    stopManualTestThread = true;
                    closeForm = true;
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        /// Keyboard zoom and pan are forwarded to the force-versus-RPM chart only while the
        /// single-chart panel is visible.
        /// </summary>
        private void MainForm_KeyUp(object sender, KeyEventArgs e)
        {
            if (chartPanel.Visible == true)
            {
                ForceRpmChartControl_KeyUp(forceRpmChartControl, e);
            }
        }

        /// <summary>
        /// Starts with only the single-chart panel visible and restores the window position, size
        /// and always-on-top state saved by the closing handler.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            pointsProgressBar.Visible = false;
            automaticTestPanel.Visible = false;
            manualTestPanel.Visible = false;
            chartPanel.Visible = true;
            dualChartPanel.Visible = false;
            // Restore previous size and location
            Location = new Point(settings.MainFormXloc, settings.MainFormYloc);
            Size = new Size(settings.MainFormWidth, settings.MainFormHeight);
            TopMost = settings.AlwaysOnTop;
            // The welcome message goes through the thread-safe logging path.
            LogLineFromThread(rm.GetString("Welcome_Message"));
        }

        private void LeftMainSpindeMaxRPMtextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Key filtering for the spindle max RPM box is delegated to InputInteger.
            InputInteger(sender, e);

        }

        /// <summary>
        /// Opens the slide-out panel for setting a max RPM, prefilled with the last selected RPM
        /// rounded down. The manual test controls are hidden while the panel is open.
        /// </summary>
        private void SetMAxRpmButton_Click(object sender, EventArgs e)
        {
            useValuesMaxRPMtextBox.Text = Math.Floor(settings.SelectedRPM).ToString();
            SlideoutPanel.Visible = true;
            setMaxRpmPanel.Visible = true;
            manualTestControlsPanel.Visible = false;
            useValuesMaxRPMtextBox.Focus();
        }

        /// <summary>
        /// The dialog starts in the stored folder. Its selected path is written back and saved
        /// whatever button closes the dialog, so cancelling keeps the previous path.
        /// </summary>
        private void BrowseExcelPathButton_Click(object sender, EventArgs e)
        {
            folderBrowserDialog.SelectedPath = settings.ExcelFilePath;
            folderBrowserDialog.ShowDialog();
            settings.ExcelFilePath = folderBrowserDialog.SelectedPath;
            excelFilePathTextBox.Text = folderBrowserDialog.SelectedPath;
            settings.SaveSettings();
        }

        /// <summary>
        /// Same folder-picking flow as the Excel path, applied to the log file path.
        /// </summary>
        private void BrowseLogFilePathButton_Click(object sender, EventArgs e)
        {
            folderBrowserDialog.SelectedPath = settings.LogFilePath;
            folderBrowserDialog.ShowDialog();
            settings.LogFilePath = folderBrowserDialog.SelectedPath;
            logFilePathTextBox.Text = folderBrowserDialog.SelectedPath;
            settings.SaveSettings();
        }
        private void MainTabControl_Deselecting(object sender, TabControlCancelEventArgs e)
        {
        }

        private void AutomaticTestStepsTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // The steps box accepts input only through InputIntegerWithLimit, with "100" as the
            // limit argument.
            InputIntegerWithLimit(sender, e, "100");
        }

        /// <summary>
        /// Enables program preparation only when both the max RPM and the steps boxes have text and
        /// the max RPM is above zero.
        /// </summary>
        private void AutomaticTestMaxRpmTextBox_TextChanged(object sender, EventArgs e)
        {
            if ((automaticTestMaxRpmTextBox.Text != string.Empty) && (automaticTestStepsTextBox.Text != string.Empty))
            {
                // If both boxes are filled but the max RPM is 0 or less, the button keeps whatever
                // state it had. Convert.ToInt32 throws if the text is not an integer.
                if (Convert.ToInt32(automaticTestMaxRpmTextBox.Text) > 0)
                {
                    prepareProgramButton.Enabled = true;
                }
            }
            else
            {
                prepareProgramButton.Enabled = false;
            }
        }

        /// <summary>
        /// Each time the automatic test panel becomes visible, its fields are refilled from
        /// settings and the start button is enabled only if the test program is already available.
        /// Hiding the panel does nothing.
        /// </summary>
        private void AutomaticTestPanel_VisibleChanged(object sender, EventArgs e)
        {
            if ((sender as Panel)?.Visible == true)
            {
                automaticTestStepsTextBox.Text = settings.AutomaticTestStepsRPM.ToString();
                automaticTestMaxRpmTextBox.Text = settings.AutomaticTestMaxRPM.ToString();
                automaticTestMinRpmTextBox.Text = settings.AutomaticTestMinRPM.ToString();
                automaticTestDwellTextBox.Text = settings.AutomaticTestDwellRPM.ToString();
                leftSpindleRadioButton.Checked = settings.LeftSpindleSelected;
                // The two spindle radio buttons are always set to opposite states, derived from
                // the single LeftSpindleSelected flag.
                rigthSpindleRadioButton.Checked = !settings.LeftSpindleSelected;
                if (Machine == MachineType.lathe2SP)
                {
                    leftSpindleRadioButton.Text = rm.GetString("leftSpindle");
                    rigthSpindleRadioButton.Text = rm.GetString("rightSpindle");
                }
                else if ((Machine == MachineType.lathe1T2SP) || (Machine == MachineType.lathe2T2SP) || (Machine == MachineType.lathe3T2SP))
                {
                    leftSpindleRadioButton.Text = rm.GetString("mainSpindle");
                    rigthSpindleRadioButton.Text = rm.GetString("subSpindle");
                }
                else
                {
                    // Machine types without a second spindle hide the spindle choice entirely.
                    leftSpindleRadioButton.Visible = false;
                    rigthSpindleRadioButton.Visible = false;
                }
                if (appMode == AppMode.OSPmode)
                {
                    try
                    {
                        // In OSP mode the program's availability is checked through the machine
                        // API. Any exception is treated as program not selected.
                        if (IsProgramSelected(forceTestProgramName))
                        {
                            startAutomaticTestButton.Enabled = true;
                            generatedProgramLabel.Visible = true;
                            generatedProgramLabel.Text = rm.GetString("Gcode2");
                        }
                        else
                        {
                            startAutomaticTestButton.Enabled = false;
                            generatedProgramLabel.Visible = false;
                        }
                    }
                    catch
                    {
                        startAutomaticTestButton.Enabled = false;
                        generatedProgramLabel.Visible = false;
                    }
                }
                else
                {
                    // Outside OSP mode, availability means the program file exists under the
                    // default program path.
                    if (File.Exists(Path.Combine(defaultProgramPath, forceTestProgramName)))
                    {
                        startAutomaticTestButton.Enabled = true;
                        generatedProgramLabel.Visible = true;
                        generatedProgramLabel.Text = rm.GetString("Gcode2");
                    }
                    else
                    {
                        startAutomaticTestButton.Enabled = false;
                        generatedProgramLabel.Visible = false;
                    }

                }

            }
        }

        /// <summary>
        /// Copies the automatic test inputs into settings, corrects two out-of-range values, saves,
        /// and then sets the automatic test status to preparing the machine.
        /// </summary>
        private void PrepareProgramButton_Click(object sender, EventArgs e)
        {
            // Each box is converted with Convert.ToInt32, which throws on empty or non-numeric
            // text before anything is saved.
            settings.AutomaticTestMaxRPM = Convert.ToInt32(automaticTestMaxRpmTextBox.Text);
            settings.AutomaticTestMinRPM = Convert.ToInt32(automaticTestMinRpmTextBox.Text);
            settings.AutomaticTestStepsRPM = Convert.ToInt32(automaticTestStepsTextBox.Text);
            settings.AutomaticTestDwellRPM = Convert.ToInt32(automaticTestDwellTextBox.Text);
            settings.LeftSpindleSelected = leftSpindleRadioButton.Checked;
            // A minimum above the maximum is replaced by half the maximum, using integer division,
            // and a warning is logged. With max 3000 and min 3500 the minimum becomes 1500. With
            // max 1 it becomes 0.
            if (settings.AutomaticTestMinRPM > settings.AutomaticTestMaxRPM)
            {
                settings.AutomaticTestMinRPM = settings.AutomaticTestMaxRPM / 2;
                automaticTestMinRpmTextBox.Text = settings.AutomaticTestMinRPM.ToString();
                LogLine(rm.GetString("RPM_warning1"));
            }
            // The dwell is raised to at least 1, so a 0 or negative entry becomes 1 and a warning
            // is logged.
            if (settings.AutomaticTestDwellRPM < 1)
            {
                settings.AutomaticTestDwellRPM = 1;
                automaticTestDwellTextBox.Text = settings.AutomaticTestDwellRPM.ToString();
                LogLine(rm.GetString("RPM_warning2"));
            }

            settings.SaveSettings();
            // The status is set only after the settings are saved, so the stored values already
            // match the corrected boxes.
            AutomaticTestAction = AutomaticTestStatus.preparingMachine;

        }

        private void UseValuesMaxRPMtextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // this allows digits and backspace key
            e.Handled = !(char.IsDigit(e.KeyChar)) && !(e.KeyChar == '\b');
        }

        /// <summary>
        /// The max RPM text is sent through SetG50 only in OSP mode. In other modes the button does
        /// nothing.
        /// </summary>
        private void StartUseValuesButton_Click(object sender, EventArgs e)
        {
            if (appMode == AppMode.OSPmode)
            {
                SetG50(useValuesMaxRPMtextBox.Text);
            }
        }

        /// <summary>
        /// Closes the slide-out without applying anything. The manual test controls hidden by the
        /// open button are not shown again here.
        /// </summary>
        private void UseValueCancelButton_Click(object sender, EventArgs e)
        {
            setMaxRpmPanel.Visible = false;
            SlideoutPanel.Visible = false;
        }
        /// <summary>
        /// Updates the instruction text to match the selected spindle, ending with the start
        /// button's caption. Only the lathe2SP type uses different texts for the left and right
        /// choices. Other types show the same text for both.
        /// </summary>
        private void UseValuesLeftMainRadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if (useValuesLeftMainRadioButton.Checked == true)
            {
                if (Machine == MachineType.lathe2SP)
                {
                    useValuesInfoLabel.Text = rm.GetString("String9") + " " + startUseValuesButton.Text;
                }
                else
                {
                    useValuesInfoLabel.Text = rm.GetString("String7") + " " + startUseValuesButton.Text;
                }
            }

            else
            {
                if (Machine == MachineType.lathe2SP)
                {
                    useValuesInfoLabel.Text = rm.GetString("String8") + " " + startUseValuesButton.Text;
                }
                else
                {
                    useValuesInfoLabel.Text = rm.GetString("String7") + " " + startUseValuesButton.Text;
                }
                
            }
        }

        #endregion Events
    }
}
