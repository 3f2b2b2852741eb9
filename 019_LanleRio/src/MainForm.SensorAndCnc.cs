namespace LanleRio
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.IO.Ports;
    using System.Linq;
    using System.Resources;
    using System.Security.Cryptography;
    using System.Text;
    using System.Windows.Forms;
    using System.Windows.Forms.DataVisualization.Charting;
    using EPP = OfficeOpenXml;
    using CLDATAPI = Lorvelio.CLDATAPI;
    using CLCMD = Lorvelio.CLCMDAPI;
    using CMDATAPI = Lorvelio.CMDATAPI;

    public partial class MainForm : Form
    {
        /// <summary>
        /// Change the units of the digital grip force meter.
        /// </summary>
        /// <param name="newSensorUnits"> New units enum value.</param>
        private bool ChangeUnits(Units newSensorUnits)
        {
            // Unit change has three stages. The sensor must acknowledge the new units first. Then
            // settings, the label and axis titles switch. Plotted values are rescaled only when
            // PrevSystemUnits differs and a factor exists. Example: a 100 kgf point becomes 100 *
            // 9.80665 = 980.665 N.
            double selectedValueScaleFactor = 0;
            bool chartValuesScaleFactorFound = false;
            bool unitsChanged = false;

            // Setup the scale factor to convert between units types for the selected value on chart, if a
            // point was selected otherwise use the scale factor to convert between units types for all the
            // chart values.
            switch (newSensorUnits)
            {
                case Units.N:
                    unitsChanged = this.SetSensorUnits(Units.N);
                    if (unitsChanged)
                    {
                        this.settings.SensorUnits = Units.N;
                        this.unitLabel.Text = "N";
                        this.forceRpmChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceN");
                        this.forceTimeChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceN");
                        this.forceRpmChartControl.Invalidate();
                        this.forceTimeChartControl.Invalidate();
                        this.unitLabel.Invalidate();

                        // Scale factors for plotting data with new units.
                        if (this.PrevSystemUnits == Units.kgf)
                        {
                            // Multiplier to convert [kgf] to [N].
                            selectedValueScaleFactor = 9.80665;
                            chartValuesScaleFactorFound = true;
                        }
                        else if (this.PrevSystemUnits == Units.lbf)
                        {
                            // Multiplier to convert [lbf] to [N]
                            selectedValueScaleFactor = 4.44822;
                            chartValuesScaleFactorFound = true;
                        }
                    }

                    break;
                case Units.kgf:
                    unitsChanged = this.SetSensorUnits(Units.kgf);
                    if (unitsChanged)
                    {
                        this.settings.SensorUnits = Units.kgf;
                        this.unitLabel.Text = "kgf";
                        this.forceRpmChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceKgf");
                        this.forceTimeChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceKgf");
                        this.forceRpmChartControl.Invalidate();
                        this.forceTimeChartControl.Invalidate();
                        this.unitLabel.Invalidate();

                        // Scale factors for plotting data with new units.
                        if (this.PrevSystemUnits == Units.N)
                        {
                            // Multiplier to convert [N] to [kgf].
                            selectedValueScaleFactor = 0.10197;
                            chartValuesScaleFactorFound = true;
                        }
                        else if (this.PrevSystemUnits == Units.lbf)
                        {
                            // Multiplier to convert [lbf] to [kgf]
                            selectedValueScaleFactor = 0.45359;
                            chartValuesScaleFactorFound = true;
                        }
                    }

                    break;
                case Units.lbf:
                    unitsChanged = this.SetSensorUnits(Units.lbf);
                    if (unitsChanged)
                    {
                        this.settings.SensorUnits = Units.lbf;
                        this.unitLabel.Text = "lbf";
                        this.forceRpmChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceLbf");
                        this.forceTimeChartControl.ChartAreas[0].AxisY.Title = this.rm.GetString("ForceLbf");
                        this.forceRpmChartControl.Invalidate();
                        this.forceTimeChartControl.Invalidate();
                        this.unitLabel.Invalidate();

                        // Scale factors for plotting data with new units.
                        if (this.PrevSystemUnits == Units.kgf)
                        {
                            // Multiplier to convert [kgf] to [lbf].
                            selectedValueScaleFactor = 2.20462;
                            chartValuesScaleFactorFound = true;
                        }
                        else if (this.PrevSystemUnits == Units.N)
                        {
                            // Multiplier to convert [N] to [lbf]
                            selectedValueScaleFactor = 0.22481;
                            chartValuesScaleFactorFound = true;
                        }
                    }

                    break;
            }

            // This stays false when the sensor rejected the change or PrevSystemUnits already
            // equals the new units, so the plotted data is left untouched.
            if (chartValuesScaleFactorFound)
            {
                try
                {
                    // Rescale the values in the force vs rpm chart if we have points plotted.
                    // Verify the chart is not displaying an empty chart too.
                    if (this.forceRpmChartControl.Series[0].Points.Count > 0 && this.settings.SensorUnits != this.PrevSystemUnits &&
                        this.forceRpmChartControl.Series[0].Tag as string != "Empty Chart")
                    {
                        // Rescale the force values plotted by the multiplier.
                        this.ScaleForceValues(this.forceRpmChartControl, selectedValueScaleFactor);
                        this.FitChartView(this.forceRpmChartControl);

                        // Rescale the callout value if it needs it.
                        if (this.forceRpmCallout.Visible)
                        {
                            // Only the force is multiplied. RPM is just re-rounded to
                            // unitPrecision, and the text box gets RPM rounded down to a whole
                            // number.
                            double selectedRPMvalue = Math.Round(this.settings.SelectedRPM, this.unitPrecision);
                            double selectedForceValue = Math.Round(this.settings.SelectedForce * selectedValueScaleFactor, this.unitPrecision);
                            this.ForceRpmChartShowCallout(selectedRPMvalue, selectedForceValue);
                            this.settings.SelectedForce = selectedForceValue;
                            this.settings.SelectedRPM = selectedRPMvalue;
                            this.useValuesMaxRPMtextBox.Text = Math.Floor(this.settings.SelectedRPM).ToString();
                        }
                    }

                    // Rescale the values in the force vs time chart if we have points plotted
                    // Verify the chart is not displaying an empty chart too.
                    if (this.forceTimeChartControl.Series[0].Points.Count > 0 && this.settings.SensorUnits != this.PrevSystemUnits &&
                        this.forceTimeChartControl.Series[0].Tag as string != "Empty Chart")
                    {
                        // Rescale the force values plotted by the multiplier.
                        this.ScaleForceValues(this.forceTimeChartControl, selectedValueScaleFactor);
                        this.FitChartView(this.forceTimeChartControl);

                        // Rescale the callout value if it needs it.
                        if (this.forceTimeCallout.Visible)
                        {
                            double selectedRPMvalue = Math.Round(this.settings.SelectedRPM, this.unitPrecision);
                            double selectedForceValue = Math.Round(this.settings.SelectedForce * selectedValueScaleFactor, this.unitPrecision);
                            this.ForceTimeChartShowCallout(selectedRPMvalue, selectedForceValue);
                            this.settings.SelectedForce = selectedForceValue;
                            this.settings.SelectedRPM = selectedRPMvalue;
                            this.useValuesMaxRPMtextBox.Text = Math.Floor(this.settings.SelectedRPM).ToString();
                        }
                    }
                }
                catch (Exception)
                {
                    this.LogLineFromThread(this.rm.GetString("String37"));
                    return false;
                }
            }

            // Error5 is logged only when the sensor did not acknowledge. A rescale failure logs
            // String37 above and returns before reaching this line.
            if (!unitsChanged)
            {
                this.LogLineFromThread(this.rm.GetString("Error5"));
            }

            return unitsChanged;
        }

        /// <summary>
        /// Sets the sensor units to our new units.
        /// </summary>
        /// <param name="newUnits">The new unit type to set the sensor to.</param>
        private bool SetSensorUnits(Units newUnits)
        {
            // Each attempt sends the command and then checks only the newest reply for the echoed
            // form, with "R" in place of "C". There are at most 10 attempts with 300 ms between
            // them, so this blocks the caller for about 3 s when the sensor never answers.
            bool unitsSet = false;
            switch (newUnits)
            {
                case Units.N:
                    for (int i = 0; i < 10; i++)
                    {
                        this.SensorCommandFromThread("C00002M00000V00001E");
                        System.Threading.Thread.Sleep(300);
                        if (this.sensorOutputStrings.Count > 0 && this.sensorOutputStrings.Last().Contains("R00002M00000V00001E"))
                        {
                            unitsSet = true;
                            this.LogLineFromThread(this.rm.GetString("String55"));
                            break;
                        }
                    }

                    break;
                case Units.kgf:
                    for (int i = 0; i < 10; i++)
                    {
                        this.SensorCommandFromThread("C00002M00000V00002E");
                        System.Threading.Thread.Sleep(300);
                        if (this.sensorOutputStrings.Count > 0 && this.sensorOutputStrings.Last().Contains("R00002M00000V00002E"))
                        {
                            unitsSet = true;
                            this.LogLineFromThread(this.rm.GetString("String56"));
                            break;
                        }
                    }

                    break;
                case Units.lbf:
                    for (int i = 0; i < 10; i++)
                    {
                        this.SensorCommandFromThread("C00002M00000V00000E");
                        System.Threading.Thread.Sleep(300);
                        if (this.sensorOutputStrings.Count > 0 && this.sensorOutputStrings.Last().Contains("R00002M00000V00000E"))
                        {
                            unitsSet = true;
                            this.LogLineFromThread(this.rm.GetString("String57"));
                            break;
                        }
                    }

                    break;
            }

            // Clear all strings that were returned in this communication.
            this.sensorOutputStrings.Clear();
            return unitsSet;
        }

        /// <summary>
        /// Scale the values that we have stored in a chart by a multiplier.
        /// </summary>
        /// <param name="chart">The chart values to scale.</param>
        /// <param name="chartUnitMultiplier">The multiplier to get our units to the correct units.</param>
        /// <returns>None.</returns>
        private void ScaleForceValues(Chart chart, double chartUnitMultiplier)
        {
            // Create a copy of all our data, scaling the value by the correct factor.
            List<DataPoint> scaledPoints = new List<DataPoint>();
            foreach (DataPoint point in chart.Series[0].Points)
            {
                // Only X and the first Y value are copied. Labels, colours, tags and any further Y
                // values on the old points are not carried over.
                scaledPoints.Add(new DataPoint(point.XValue, point.YValues[0] * chartUnitMultiplier));
            }

            // Clear the chart of its values as we will re-create it.
            chart.Series[0].Points.Clear();

            // Restore the scaled points back onto the chart for display.
            foreach (DataPoint point in scaledPoints)
            {
                chart.Series[0].Points.Add(point);
            }
        }

        private void DisposeOSPapi()
        {
            // Only one connection is closed. When the lathe object exists, the mill object is
            // never closed here.
            if (this.lorvelioLatheMachine != null)
            {
                this.lorvelioLatheMachine.Close();
            }
            else if (this.objMillMachine != null)
            {
                this.objMillMachine.Close();
            }
        }

        private void PrepareMachineTabPage()
        {
            // On first run, tab switching stays disabled until the spindle data is filled in.
            if (this.settings.FirstRun)
            {
                this.machineMessageLabel.Text = this.rm.GetString("Fill_In_The_Spindle_Informations");
                this.enableTabChange = false;
            }
            else
            {
                this.machineMessageLabel.Text = string.Empty;
            }

            // Update the UI with saved values.
            this.leftMainSpindeMaxRPMtextBox.Text = this.settings.LeftMainSpindleMaxRPM.ToString();
            this.gear1maxRPMleftTextBox.Text = this.settings.Gear1leftMaxRPM.ToString();
            this.gear2maxRPMleftTextBox.Text = this.settings.Gear2leftMaxRPM.ToString();
            this.gear3maxRPMleftTextBox.Text = this.settings.Gear3leftMaxRPM.ToString();
            this.gear4maxRPMleftTextBox.Text = this.settings.Gear4leftMaxRPM.ToString();
            this.gear1minRPMleftTextBox.Text = this.settings.Gear1leftMinRPM.ToString();
            this.gear2minRPMleftTextBox.Text = this.settings.Gear2leftMinRPM.ToString();
            this.gear3minRPMleftTextBox.Text = this.settings.Gear3leftMinRPM.ToString();
            this.gear4minRPMleftTextBox.Text = this.settings.Gear4leftMinRPM.ToString();
            this.rightSubSpindeMaxRPMtextBox.Text = this.settings.RightSubSpindleMaxRPM.ToString();
            this.gear1maxRPMrightTextBox.Text = this.settings.Gear1rightMaxRPM.ToString();
            this.gear2maxRPMrightTextBox.Text = this.settings.Gear2rightMaxRPM.ToString();
            this.gear3maxRPMrightTextBox.Text = this.settings.Gear3rightMaxRPM.ToString();
            this.gear4maxRPMrightTextBox.Text = this.settings.Gear4rightMaxRPM.ToString();
            this.gear1minRPMrightTextBox.Text = this.settings.Gear1rightMinRPM.ToString();
            this.gear2minRPMrightTextBox.Text = this.settings.Gear2rightMinRPM.ToString();
            this.gear3minRPMrightTextBox.Text = this.settings.Gear3rightMinRPM.ToString();
            this.gear4minRPMrightTextBox.Text = this.settings.Gear4rightMinRPM.ToString();

            // Gear count 1 shows the single RPM panel, while gear count n shows panels 1 to n. Any
            // value other than 1, 2 or 3, including 0, is treated as 4.
            switch (this.settings.LeftGearNum)
            {
                case 1:
                    if (!this.leftMainGear1radioButton.Checked)
                    {
                        this.leftMainGear1radioButton.Checked = true;
                    }

                    this.leftRPMPanel.Visible = true;
                    this.gear1leftPanel.Visible = false;
                    this.gear2leftPanel.Visible = false;
                    this.gear3leftPanel.Visible = false;
                    this.gear4leftPanel.Visible = false;

                    break;
                case 2:
                    if (!this.leftMainGear2radioButton.Checked)
                    {
                        this.leftMainGear2radioButton.Checked = true;
                    }

                    this.leftRPMPanel.Visible = false;
                    this.gear1leftPanel.Visible = true;
                    this.gear2leftPanel.Visible = true;
                    this.gear3leftPanel.Visible = false;
                    this.gear4leftPanel.Visible = false;

                    break;
                case 3:
                    if (!this.leftMainGear3radioButton.Checked)
                    {
                        this.leftMainGear3radioButton.Checked = true;
                    }

                    this.leftRPMPanel.Visible = false;
                    this.gear1leftPanel.Visible = true;
                    this.gear2leftPanel.Visible = true;
                    this.gear3leftPanel.Visible = true;
                    this.gear4leftPanel.Visible = false;

                    break;
                default:
                    if (!this.leftMainGear4radioButton.Checked)
                    {
                        this.leftMainGear4radioButton.Checked = true;
                    }

                    this.leftRPMPanel.Visible = false;
                    this.gear1leftPanel.Visible = true;
                    this.gear2leftPanel.Visible = true;
                    this.gear3leftPanel.Visible = true;
                    this.gear4leftPanel.Visible = true;

                    break;
            }

            switch (this.settings.RightGearNum)
            {
                case 1:
                    if (!this.rightSubGear1radioButton.Checked)
                    {
                        this.rightSubGear1radioButton.Checked = true;
                    }

                    this.rightRPMPanel.Visible = true;
                    this.gear1rightPanel.Visible = false;
                    this.gear2rightPanel.Visible = false;
                    this.gear3rightPanel.Visible = false;
                    this.gear4rightPanel.Visible = false;

                    break;
                case 2:
                    if (!this.rightSubGear2radioButton.Checked)
                    {
                        this.rightSubGear2radioButton.Checked = true;
                    }

                    this.rightRPMPanel.Visible = false;
                    this.gear1rightPanel.Visible = true;
                    this.gear2rightPanel.Visible = true;
                    this.gear3rightPanel.Visible = false;
                    this.gear4rightPanel.Visible = false;

                    break;
                case 3:
                    if (!this.rightSubGear3radioButton.Checked)
                    {
                        this.rightSubGear3radioButton.Checked = true;
                    }

                    this.rightRPMPanel.Visible = false;
                    this.gear1rightPanel.Visible = true;
                    this.gear2rightPanel.Visible = true;
                    this.gear3rightPanel.Visible = true;
                    this.gear4rightPanel.Visible = false;

                    break;
                default:
                    if (!this.rightSubGear4radioButton.Checked)
                    {
                        this.rightSubGear4radioButton.Checked = true;
                    }

                    this.rightRPMPanel.Visible = false;
                    this.gear1rightPanel.Visible = true;
                    this.gear2rightPanel.Visible = true;
                    this.gear3rightPanel.Visible = true;
                    this.gear4rightPanel.Visible = true;

                    break;
            }

            // The sub-spindle panel is hidden only when Spindles is exactly 1. Any other value
            // shows it.
            this.rightSubSpindlePanel.Visible = !(this.settings.Spindles == 1);
        }

        /// <summary>
        /// Compare two strings that are supposed to contain numbers and see if they are in ascending order.
        /// </summary>
        /// <param name="text1">First string to compare.</param>
        /// <param name="text2">Second string to compare.</param>
        /// <returns>A bool, True if text1 is less than text2 and false otherwise.</returns>
        private bool CompareStringsAsNumbers(string text1, string text2)
        {
            try
            {
                // Comparison is strict, so equal values give false. Empty, non-integer ("1.5") or
                // out-of-range text throws and gives false. Convert.ToInt32 turns a null string
                // into 0.
                int x1 = Convert.ToInt32(text1);
                int x2 = Convert.ToInt32(text2);

                if (x1 < x2)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Compare three strings that are supposed to contain numbers and see if they are in ascending order.
        /// </summary>
        /// <param name="text1">First string to compare.</param>
        /// <param name="text2">Second string to compare.</param>
        /// <param name="text3">Third string to compare.</param>
        /// <returns>A bool, True if text1 is less than text2 and text2 is less than text3, false otherwise.</returns>
        private bool CompareStringsAsNumbers(string text1, string text2, string text3)
        {
            try
            {
                // Same rules as the two-argument form. Every neighbouring pair must strictly
                // increase, so "1","2","2" gives false.
                int x1 = Convert.ToInt32(text1);
                int x2 = Convert.ToInt32(text2);
                int x3 = Convert.ToInt32(text3);

                if (x1 < x2 && x2 < x3)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Compare four strings that are supposed to contain numbers and see if they are in ascending order.
        /// </summary>
        /// <param name="text1">First string to compare.</param>
        /// <param name="text2">Second string to compare.</param>
        /// <param name="text3">Third string to compare.</param>
        /// <param name="text4">Fourth string to compare.</param>
        /// <returns>A bool, True if text1 is less than text2, text2 is less than text3, and text3 is less than text4, false otherwise.</returns>
        private bool CompareStringsAsNumbers(string text1, string text2, string text3, string text4)
        {
            try
            {
                // Same rules as the two-argument form, applied across all four values.
                int x1 = Convert.ToInt32(text1);
                int x2 = Convert.ToInt32(text2);
                int x3 = Convert.ToInt32(text3);
                int x4 = Convert.ToInt32(text4);

                if (x1 < x2 && x2 < x3 && x3 < x4)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Opens the sensor discovery dialog and waits until the user has determined which com port we should be using.
        /// </summary>
        /// <param name="currentRm">ResourceManager for strings.</param>
        /// <returns>The correct port name as a string.</returns>
        private string SensorDiscovery(ResourceManager currentRm)
        {
            // ShowDialog blocks until the discovery form closes. The form is dropped afterwards,
            // so each call starts with a fresh one.
            if (this.sensorDiscoveryForm == null)
            {
                this.sensorDiscoveryForm = new SensorDiscovery();
            }

            this.sensorDiscoveryForm.Rm = currentRm;
            this.sensorDiscoveryForm.ShowDialog();
            if (!string.IsNullOrEmpty(this.sensorDiscoveryForm.SensorPort))
            {
                this.settings.ComPortName = this.sensorDiscoveryForm.SensorPort;
                this.linkOnOffCheckBox.Checked = true;
            }
            else
            {
                // An empty result clears the stored port name, and the caller receives the empty
                // string.
                this.settings.ComPortName = string.Empty;
                this.LogLineFromThread(this.rm.GetString("String23"));
            }

            this.sensorDiscoveryForm = null;
            return this.settings.ComPortName;
        }

        /// <summary>
        /// Rounds x to the nearest multiple of the sampling interval.
        /// </summary>
        /// <param name="x">Value to round.</param>
        /// <returns>A double rounded to the sampling interval.</returns>
        private double RoundUpToSamplingInterval(double x)
        {
            // Round a value to our sampling interval.
            return Math.Round(x / this.settings.SamplingInterval) * this.settings.SamplingInterval;
        }

        /// <summary>
        /// Sets the current view of the chart to fit the amount of values the chart has. X axis is a factor of 8
        /// expanded and Y is a factor of 4 expanded.
        /// </summary>
        private void FitChartView(Chart chart)
        {
            // With no points the axes keep their previous limits. With one point, or all-equal
            // values, the margin is zero.
            if (chart.Series[0].Points.Count > 0)
            {
                /// Set the current viewable area of the chart to those maximums.
                double YMax = chart.Series[0].Points.FindMaxByValue("Y1").YValues[0];
                double YMin = chart.Series[0].Points.FindMinByValue("Y1").YValues[0];
                double XMax = chart.Series[0].Points.FindMaxByValue("X").XValue;
                double XMin = chart.Series[0].Points.FindMinByValue("X").XValue;
                // X gets one-eighth of its range as margin and Y one-quarter. Example: Y from 100
                // to 500 has a 400 range, a 100 margin, and an axis from 0 to 600.
                double scaleXValue = Math.Abs(XMax - XMin) / 8;
                double scaleYValue = Math.Abs(YMax - YMin) / 4;

                chart.ChartAreas[0].AxisX.Minimum = XMin - scaleXValue;
                // This overrides the line above, so the X axis always starts at 0 and only its
                // right side gets the margin.
                chart.ChartAreas[0].AxisX.Minimum = 0;
                chart.ChartAreas[0].AxisX.Maximum = XMax + scaleXValue;
                chart.ChartAreas[0].AxisY.Minimum = YMin - scaleYValue;
                chart.ChartAreas[0].AxisY.Maximum = YMax + scaleYValue;
            }
        }

        /// <summary>
        /// Set the CNC subsystem for the OSP API.
        /// </summary>
        /// <returns>A bool, returns true if successful, false otherwise.</returns>
        private bool SetCNCSubSystem()
        {
            try
            {
                // Program and spindle objects are set to the same subsystem so that the block,
                // program and RPM reads that follow target one side. On lathe2SP, machine
                // selection LH picks eNC_2AL and otherwise eNC_AL.
                if (this.Machine == MachineType.lathe2SP)
                {
                    if (this.lorvelioLatheMachine.GetMachineSelection() == CLDATAPI.Enumerations.MachineSideEnum.LH)
                    {
                        this.lorvelioLatheProgram.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_2AL);
                        this.lorvelioLatheCSpindle.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_2AL);
                        if (this.outputExtraDebugInfo)
                        {
                            this.LogLineFromThread("Set subsytem NC_2AL");
                        }
                    }
                    else
                    {
                        this.lorvelioLatheProgram.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                        this.lorvelioLatheCSpindle.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                        if (this.outputExtraDebugInfo)
                        {
                            this.LogLineFromThread("Set subsytem NC_AL");
                        }
                    }
                }
                else if (this.Machine == MachineType.lathe1T2SP || this.Machine == MachineType.lathe2T2SP || this.Machine == MachineType.lathe3T2SP)
                {
                    // On the 1T2SP, 2T2SP and 3T2SP types, this output bit chooses the side: ON
                    // selects eNC_AL and OFF selects eNC_AR. All other machine types use eNC_AL.
                    if (this.lorvelioLatheIO.GetBitIO(CLDATAPI.Enumerations.IOTypeEnum.OUTPUT, 607, CLDATAPI.Enumerations.BitsEnum.BIT15) == CLDATAPI.Enumerations.OnOffStateEnum.ON)
                    {
                        this.lorvelioLatheProgram.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                        this.lorvelioLatheCSpindle.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                        if (this.outputExtraDebugInfo)
                        {
                            this.LogLineFromThread("Set subsytem NC_AL");
                        }
                    }
                    else
                    {
                        this.lorvelioLatheProgram.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AR);
                        this.lorvelioLatheCSpindle.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AR);
                        if (this.outputExtraDebugInfo)
                        {
                            this.LogLineFromThread("Set subsytem NC_AR");
                        }
                    }
                }
                else
                {
                    this.lorvelioLatheProgram.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                    this.lorvelioLatheCSpindle.SetSubSystem(CLDATAPI.Enumerations.SubSystemEnum.eNC_AL);
                    if (this.outputExtraDebugInfo)
                    {
                        this.LogLineFromThread("Set subsytem NC_AL");
                    }
                }
            }
            catch
            {
                if (this.outputExtraDebugInfo)
                {
                    this.LogLineFromThread("catch activate in SetCNCSubSystem()");
                }
                
                return false;
            }

            return true;
        }

        /// <summary>
        /// Check to see if the selected program is valid.
        /// </summary>
        /// <param name="program">The path to the program.</param>
        /// <returns>A bool, True if the program is valid.</returns>
        private bool IsProgramSelected(string program)
        {
            try
            {
                // This is an exact, case-sensitive match against the active name. An API error
                // also gives false, so it cannot be told apart from a different program.
                if (this.lorvelioLatheProgram.GetActiveProgramName() == program)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Get the block of the program currently being executed.
        /// </summary>
        /// <returns>The executing block, empty if error.</returns>
        private string GetExecutingBlock()
        {
            string executingBlock = string.Empty;
            try
            {
                executingBlock = this.lorvelioLatheProgram.GetExecuteBlock();
            }
            catch
            {
                executingBlock = string.Empty;
                if (this.outputExtraDebugInfo)
                {
                    this.LogLineFromThread("catch activate in GetExecutingBlock()");
                }
            }

            return executingBlock;
        }

        /// <summary>
        /// Is the selected program running?
        /// </summary>
        /// <returns>1 if the machine is in auto mode, 0 otherwise, -9999 if error.</returns>
        private int IsProgramRunning()
        {
            int retVal = 0;
            try
            {
                // This reports only that the execution mode is AUTO, not that a block is actually
                // being processed.
                if (this.lorvelioLatheMachine.GetExecutionMode() == CLDATAPI.Enumerations.ExecutionModeEnum.AUTO)
                {
                    retVal = 1;
                }
                else
                {
                    retVal = 0;
                }
            }
            catch
            {
                // -9999 marks an API failure and must be tested before the value is treated as a
                // state.
                retVal = -9999;
                if (this.outputExtraDebugInfo)
                {
                    this.LogLineFromThread("catch activate in GetExecutionMode()");
                }
            }

            return retVal;
        }

        /// <summary>
        /// Get the current block number of the program being executed.
        /// </summary>
        /// <returns>An integer value of the OSP block number, -9999 if error.</returns>
        private int GetCurrentBlockNumber()
        {
            int retval = 0;

            try
            {
                retval = this.lorvelioLatheProgram.GetCurrentBlockNumber();
            }
            catch
            {
                // -9999 marks an API failure, so callers must check for it before using the value
                // as a block number.
                retval = -9999;
                if (this.outputExtraDebugInfo)
                {
                    this.LogLineFromThread("catch activate in GetCurrentBlockNumber()");
                }
            }

            return retval;
        }

        /// <summary>
        /// Waits for about one second for a value greater than 0.
        /// </summary>
        /// <param name="wait">False reads once, without waiting.</param>
        /// <returns>RPM value; -9999 if error, can be zero.</returns>
        private int GetRPMfromMachine(bool wait = true)
        {
            int retVal = 0;

            try
            {
                // The loop makes 11 reads with up to 11 sleeps of 100 ms, so a stopped spindle
                // blocks for about 1.1 s and then returns 0. Negative readings are retried like
                // zero. Without wait the first reading is returned.
                for (int i = 0; i <= 10; i++)
                {
                    retVal = this.lorvelioLatheCSpindle.GetActualSpindlerate();
                    if (retVal > 0 || !wait)
                    {
                        break;
                    }
                    else
                    {
                        System.Threading.Thread.Sleep(100);
                    }
                }
            }
            catch (Exception)
            {
                retVal = -9999;
                if (this.outputExtraDebugInfo)
                {
                    this.LogLineFromThread("catch activate in GetRPMfromMachine()");
                }
            }

            return retVal;
        }

        /// <summary>
        /// Set the program to be executed in the machine.
        /// </summary>
        /// <param name="program">Absolute path and name of program to be run.</param>
        /// <returns>A boolean, True if it's correcctly set.</returns>
        private bool SetProgramForExecution(string program)
        {
            try
            {
                if (this.Machine != MachineType.lathe2SP)
                {
                    // Only the file name is passed, and the directory part of the path is dropped.
                    // On lathe2SP the side comes from the left-spindle radio button, and anything
                    // else selects the right side.
                    this.lorvelioCommandLatheProgram.SelectMainProgram(Path.GetFileName(program), string.Empty, string.Empty, string.Empty);
                }
                else
                {
                    if (this.leftSpindleRadioButton.Checked)
                    {
                        this.lorvelioCommandLatheProgram.SelectMainProgramLSide(Path.GetFileName(program), string.Empty, string.Empty, string.Empty);
                    }
                    else
                    {
                        this.lorvelioCommandLatheProgram.SelectMainProgramRSide(Path.GetFileName(program), string.Empty, string.Empty, string.Empty);
                    }
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Prepares the Force vs Time and RPM vs Time charts for data.
        /// </summary>
        private void PrepareForceRpmTimeCharts()
        {
            // Prepare the force vs time chart.
            this.EmptyChartControl(this.forceTimeChartControl);
            this.forceTimeCallout.Visible = false;
            this.forceTimeChartControl.Series[0].Points.Clear();
            // NaN hands the axis limits back to automatic scaling, undoing earlier FitChartView
            // limits.
            this.forceTimeChartControl.ChartAreas[0].AxisY.Maximum = double.NaN;
            this.forceTimeChartControl.ChartAreas[0].AxisY.Minimum = double.NaN;
            this.forceTimeChartControl.ChartAreas[0].AxisX.Maximum = double.NaN;
            this.forceTimeChartControl.ChartAreas[0].AxisX.Minimum = double.NaN;
            // ChangeUnits reads this tag to skip rescaling a chart that shows no real data.
            this.forceTimeChartControl.Series[0].Tag = "Empty Chart";
            // double.MinValue puts the cursor far outside any plotted range.
            this.forceTimeChartControl.ChartAreas[0].CursorX.Position = double.MinValue;
            this.forceTimeChartControl.ChartAreas[0].CursorY.Position = double.MinValue;
            this.forceTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.FixedCount;
            this.forceTimeChartControl.ChartAreas[0].AxisY.IntervalType = DateTimeIntervalType.Auto;

            // Prepare the RPM vs Time chart.
            this.EmptyChartControl(this.rpmTimeChartControl);
            this.rpmTimeCallout.Visible = false;
            this.rpmTimeChartControl.Series[0].Points.Clear();
            this.rpmTimeChartControl.ChartAreas[0].AxisY.Maximum = double.NaN;
            this.rpmTimeChartControl.ChartAreas[0].AxisY.Minimum = double.NaN;
            this.rpmTimeChartControl.ChartAreas[0].AxisX.Maximum = double.NaN;
            this.rpmTimeChartControl.ChartAreas[0].AxisX.Minimum = double.NaN;
            this.rpmTimeChartControl.Series[0].Tag = "Empty Chart";
            this.rpmTimeChartControl.ChartAreas[0].CursorX.Position = double.MinValue;
            this.rpmTimeChartControl.ChartAreas[0].CursorY.Position = double.MinValue;
            this.rpmTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.FixedCount;
            this.rpmTimeChartControl.ChartAreas[0].AxisY.IntervalType = DateTimeIntervalType.Auto;
        }

        /// <summary>
        /// Generates the correct message for the manual test procedures.
        /// </summary>
        /// <returns>A string containig the corrected message.</returns>
        private string GenerateMessageForManualTest()
        {
            string message = string.Empty;
            // Mapping: auto start with auto stop gives message 3, auto start alone gives 1, auto
            // stop alone gives 2, and neither gives 4.
            if (this.autoStartSamplingCheckBox.Checked)
            {
                // Check to see if the auto stop is checked.
                if (this.autoStopSamplingCheckBox.Checked)
                {
                    message = this.rm.GetString("Manual_Test_Message3");
                }
                else
                {
                    message = this.rm.GetString("Manual_Test_Message1");
                }
            }
            else
            {
                // Check to see if the auto stop is checked.
                if (this.autoStopSamplingCheckBox.Checked)
                {
                    message = this.rm.GetString("Manual_Test_Message2");
                }
                else
                {
                    message = this.rm.GetString("Manual_Test_Message4");
                }
            }

            return message;
        }

        /// <summary>
        /// Handles the DataReceived event from the SerialPort class.
        /// </summary>
        /// <param name="sender">The user control initiating the event.</param>
        /// <param name="e">The event arguments.</param>
        private void SerialPort_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            try
            {
                // This handler runs on a SerialPort worker thread, not the UI thread. It reads
                // only one line per event, and ReadLine blocks until the port's NewLine arrives or
                // the read times out.
                this.serialDataIn = this.serialPort.ReadLine();
                if (this.serialDataIn.StartsWith("A", System.StringComparison.Ordinal) && this.serialDataIn.Length == 12)
                {
                    // This is an "Average A mode" command. (Command Block "C" is 11th string)
                    // Retrieve the (A mode) force value and convert to units of Newtons.
                    this.realtimeGripForce = (Convert.ToDouble(this.serialDataIn.Substring(1, 5)) - 32768) * 10;
                    this.realtimeRPM = Convert.ToInt32(this.serialDataIn.Substring(7, 5));
                }
                else if (this.serialDataIn.StartsWith("R", System.StringComparison.Ordinal) && this.serialDataIn.Length == 19)
                {
                    // This is the response of the issued command.
                    this.sensorOutputStrings.Add(this.serialDataIn);
                }
            }
            catch (Exception)
            {
                this.LogLineFromThread(this.rm.GetString("String38"));
            }

            // Restart the stop watch to indicate that we recieved good data from the sensor..
            this.sensorLinkStopWatch.Restart();
        }

        /// <summary>
        /// Simulate the sensor response to a sent command.
        /// </summary>
        private void SerialPort_DataReceived_Simulated()
        {
        }

        /// <summary>
        /// The tick event for the update RealtimeValuesTimer.
        /// </summary>
        /// <param name="sender">The object that calls this event.</param>
        /// <param name="e">Not used.</param>
        private void UpdateRealtimeValuesTimer_Tick(object sender, EventArgs e)
        {
            this.realtimeGripForceTextBox.Text = this.realtimeGripForce.ToString();

            // In lathe mode the machine's spindle rate overwrites the RPM taken from the sensor's
            // A-mode line. The subsystem is set first so the read targets the selected side. The
            // rate is read once, so a stopped spindle does not hold the tick.
            if (this.appMode == AppMode.OSPmode)
            {
                // The return value is ignored, so a failed subsystem switch still goes on to read
                // RPM.
                this.SetCNCSubSystem();
                this.realtimeRPM = this.GetRPMfromMachine(false);
                this.realtimeRPMtextBox.Text = this.realtimeRPM.ToString();
            }

            this.rawDataInTextbox.Text = this.serialDataIn;
            if (this.sensorOutputStrings.Count > 0)
            {
                // This shows the newest sensor reply, until SetSensorUnits clears the list.
                this.replyTextBox.Text = this.sensorOutputStrings.Last();
            }
        }

        /// <summary>
        /// Handles calls from the send and receive section of the definix testing serial port tab.
        /// </summary>
        /// <param name="sender">Object that initiater this event.</param>
        /// <param name="e">Click event args.</param>
        private void SendButton_Click(object sender, EventArgs e)
        {
            if (this.serialPort.IsOpen)
            {
                // Unsent bytes from earlier writes are dropped before the new text is written.
                // WriteLine appends the port's NewLine.
                this.serialPort.DiscardOutBuffer();
                if (this.serialPort.IsOpen)
                {
                    this.serialPort.WriteLine(this.sendTextBox.Text);
                }
            }
        }

        /// <summary>
        /// Handles calls from the read and receive section of the definix testing serial port tab.
        /// </summary>
        /// <param name="sender">Object that initiater this event.</param>
        /// <param name="e">Click event args.</param>
        private void ZeroSetButton_Click(object sender, EventArgs e)
        {
            this.replyTextBox.Text = string.Empty;
            this.LogLineFromThread(this.rm.GetString("String60"));
            // The reset request is handed over through LinkAction rather than written to the port
            // here.
            this.LinkAction = LinkStatus.sensorReset;
        }

        /// <summary>
        /// Handles calls from the read and receive section of the definix testing serial port tab.
        /// </summary>
        /// <param name="sender">Object that initiater this event.</param>
        /// <param name="e">Click event args.</param>
        private void ReadSensorButton_Click(object sender, EventArgs e)
        {
            // The info boxes are cleared even when the port is closed, but a read is requested
            // only on an open port, with the connection counter reset first.
            this.infoTextBox1.Text = string.Empty;
            this.infoTextBox2.Text = string.Empty;
            this.infoTextBox3.Text = string.Empty;
            this.infoTextBox4.Text = string.Empty;
            this.infoTextBox5.Text = string.Empty;
            this.infoTextBox6.Text = string.Empty;
            this.infoTextBox7.Text = string.Empty;
            this.infoTextBox8.Text = string.Empty;

            if (this.serialPort.IsOpen)
            {
                this.connectionCounter = 0;
                this.LinkAction = LinkStatus.readSensor;
            }
        }
    }
}
