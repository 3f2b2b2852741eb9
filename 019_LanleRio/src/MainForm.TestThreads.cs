/*
 * Runs the main form's test workflows: keyboard pan and zoom on the charts, the manual-test
 * buttons and panels, storing the manual sampling settings, and two background loops that carry
 * out an automatic test and a manual test. Each loop is a state machine over AutomaticTestAction
 * or ManualTestAction and reads that field once per pass. The UI handlers and the loops' own
 * Invoke delegates write those fields. Invoke waits for the UI thread to finish, so a state set
 * inside a delegate is already visible to the checks that follow the switch. The loops sleep
 * between passes (100 ms, or the sampling interval while collecting) and exit on a finishing state
 * or on their stop flag. The abort state sets closeForm, and the Invoke after each loop then
 * closes the form on the UI thread.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;

namespace LanleRio

{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Pans and zooms a chart from the keyboard in steps of one twentieth of the data range of
        /// its first series. It acts only when that series has at least two points, the home tab is
        /// selected and chartPanel is visible.
        /// </summary>
        void ForceRpmChartControl_KeyUp(object sender, KeyEventArgs e)
        {
            Chart thisChart = sender as Chart;

            if (thisChart.Series[0].Points.Count > 1 && mainTabControl.SelectedTab.Name == "homeTabPage" && chartPanel.Visible == true)
            {

                double maxX, minX, maxY, minY, deltaX, deltaY;


                thisChart = sender as Chart;



                // The extremes come from the data points, not from the current axis limits, so the
                // step size stays the same however far the view has been zoomed or panned.
                maxX = thisChart.Series[0].Points.FindMaxByValue("X").XValue;
                minX = thisChart.Series[0].Points.FindMinByValue("X").XValue;
                maxY = thisChart.Series[0].Points.FindMaxByValue("Y1").YValues[0];
                minY = thisChart.Series[0].Points.FindMinByValue("Y1").YValues[0];
                // Example: points with X from 100 to 2100 give deltaX = 2000 / 20 = 100, so one
                // Page Down turns an X axis of 100..2100 into 0..2200. If every point has the same
                // Y value, deltaY is 0 and the Y keys change nothing.
                deltaX = Math.Abs(maxX - minX) / 20;
                deltaY = Math.Abs(maxY - minY) / 20;



                try
                {
                    switch (e.KeyData)
                    {
                        // Keys.Next is Page Down. Each minimum drops and each maximum rises by one
                        // step, so the visible window grows by 2 × delta per axis and the plot
                        // appears zoomed out.
                        case Keys.Next:
                            thisChart.ChartAreas[0].AxisX.Minimum -= deltaX;
                            thisChart.ChartAreas[0].AxisX.Maximum += deltaX;
                            thisChart.ChartAreas[0].AxisY.Minimum -= deltaY;
                            thisChart.ChartAreas[0].AxisY.Maximum += deltaY;
                            break;
                        // Keys.Prior is Page Up, the reverse of Page Down: both windows shrink by
                        // 2 × delta, so the plot appears zoomed in.
                        case Keys.Prior:
                            thisChart.ChartAreas[0].AxisX.Minimum += deltaX;
                            thisChart.ChartAreas[0].AxisX.Maximum -= deltaX;
                            thisChart.ChartAreas[0].AxisY.Minimum += deltaY;
                            thisChart.ChartAreas[0].AxisY.Maximum -= deltaY;
                            break;
                        // Up lowers both Y limits by deltaY, so the curve moves up on screen. Down
                        // does the opposite. The height of the window does not change.
                        case Keys.Up:
                            thisChart.ChartAreas[0].AxisY.Minimum -= deltaY;
                            thisChart.ChartAreas[0].AxisY.Maximum -= deltaY;
                            break;
                        case Keys.Down:
                            thisChart.ChartAreas[0].AxisY.Minimum += deltaY;
                            thisChart.ChartAreas[0].AxisY.Maximum += deltaY;
                            break;
                        // Left raises both X limits, so the curve moves left. Right lowers them.
                        // The width of the window does not change.
                        case Keys.Left:
                            thisChart.ChartAreas[0].AxisX.Minimum += deltaX;
                            thisChart.ChartAreas[0].AxisX.Maximum += deltaX;
                            break;
                        case Keys.Right:
                            thisChart.ChartAreas[0].AxisX.Minimum -= deltaX;
                            thisChart.ChartAreas[0].AxisX.Maximum -= deltaX;
                            break;
                        // Home refits all three charts, not only the chart that raised the key
                        // event.
                        case Keys.Home:
                            {
                                FitChartView(forceRpmChartControl);
                                FitChartView(forceTimeChartControl);
                                FitChartView(rpmTimeChartControl);
                                break;
                            }
                    }
                }

                catch (Exception)
                {
                    // Any exception thrown while the axis limits change is logged through
                    // LogLineFromThread and does not leave the key handler.
                    LogLineFromThread(rm.GetString("String39"));
                }
            }
        }

        /// <summary>
        /// Resets the manual-test progress labels and sets the button captions from the current
        /// state of the two sampling checkboxes.
        /// </summary>
        void AutoStartStopSamplingCheckBox_CheckedChanged(object sender, EventArgs e)
        {

            manualTestMessagesLabel.Text = GenerateMessageForManualTest();
            manualTestPointsCollectedLabel.Text = string.Empty;
            manualTestRecordingLabel.Text = string.Empty;
            manualTestStopButton.Text = rm.GetString("Stop_Sampling");
            // With auto start, the start button only arms the test ("Ready"), and sampling begins
            // when the RPM check in ManualTestThread passes. Without auto start, the click starts
            // sampling at once.
            if (autoStartSamplingCheckBox.Checked)
            {
                manualTestStartReadyButton.Text = rm.GetString("Ready");
            }
            else
            {
                manualTestStartReadyButton.Text = rm.GetString("Start_Sampling");
            }
            // The stop button is hidden when sampling stops automatically, because
            // ManualTestThread then ends collection on its own from the RPM readings.
            manualTestStopButton.Visible = !(autoStopSamplingCheckBox.Checked);
        }

        /// <summary>
        /// Starts a manual test from the idle or starting state. It switches to the dual chart
        /// view, resets the sample counter, plots a first force point and a first RPM point at time
        /// 0, and hands the thread either waitForAutoStart or readyForDataCollection. Clicks in any
        /// other state do nothing.
        /// </summary>
        void ManualTestStartReadyButton_Click(object sender, EventArgs e)
        {

            if (ManualTestAction == ManualTestStatus.idle || ManualTestAction == ManualTestStatus.starting)
            {
                manualTestStopButton.Enabled = true;
                manualTestPanel.Visible = false;
                dualChartPanel.Visible = true;
                manualTestBackCancelButton.Text = rm.GetString("Cancel");
                manualTestBackCancelButton.Image = Properties.Resources.Close;
                manualTestBackCancelButton.Enabled = true;
                manualTestStartReadyButton.Enabled = false;
                PrepareForceRpmTimeCharts();
                counter = 0;
                manualTestRecordingLabel.Text = rm.GetString("startDataCollection");
                LogLineFromThread(rm.GetString("startDataCollection"));
                AddDataPointToChart(forceTimeChartControl, 0, realtimeGripForce);
                AddDataPointToChart(rpmTimeChartControl, 0, realtimeRPM);
                manualTestPointsCollectedLabel.Text = "1 " + rm.GetString("Point_Collected");


                // ManualTestThread picks up this state on its next pass. Its
                // readyForDataCollection case repeats this chart preparation and the first point
                // before it moves to collectingData.
                if (autoStartSamplingCheckBox.Checked)
                {
                    ManualTestAction = ManualTestStatus.waitForAutoStart;
                }
                else
                {
                    ManualTestAction = ManualTestStatus.readyForDataCollection;
                }


                if (sensorSimulation)
                {
                    simDataIndex = 0;
                    runSimulatedTest = true;
                }
            }
        }

        /// <summary>
        /// Ends sampling by hand. Only while the manual thread is alive and collecting does the
        /// click move the state to processData, where the thread restores the panels. At any other
        /// time the click has no effect.
        /// </summary>
        void ManualTestStopButton_Click(object sender, EventArgs e)
        {

            if (manualTestThread.IsAlive && ManualTestAction == ManualTestStatus.collectingData)
            {
                ManualTestAction = ManualTestStatus.processData;
                manualTestStartReadyButton.Enabled = true;
            }
        }

        void ManualTestBackCancelButton_Click(object sender, EventArgs e)
        {

            // Acts as Cancel while a test is waiting or collecting, and as Back otherwise. Cancel
            // only sets the state and swaps the caption and icon to Back; the thread's canceled
            // case then restores the panels. Back restores them directly in the else branch.
            if (ManualTestAction == ManualTestStatus.collectingData || ManualTestAction == ManualTestStatus.waitForAutoStart)
            {
                ManualTestAction = ManualTestStatus.canceled;
                manualTestBackCancelButton.Text = rm.GetString("Back");
                manualTestBackCancelButton.Image = Properties.Resources.Media_Back;
            }

            else
            {
                manualTestPanel.Visible = true;
                dualChartPanel.Visible = false;
                // Start is enabled again only when LinkAction is something other than
                // notConnected.
                manualTestStartReadyButton.Enabled = !(LinkAction == LinkStatus.notConnected);
                manualTestStopButton.Enabled = false;
                manualTestBackCancelButton.Enabled = false;

            }
        }

        void SamplingIntervaltextBox_KeyPress(object sender, KeyPressEventArgs e)
        {

            // Key filtering for the sampling interval box is handed to
            // InputDecimalNumberWithPrecision with a precision argument of 1.
            InputDecimalNumberWithPrecision(sender, e, 1);
        }

        /// <summary>
        /// Loads the manual-test settings into the controls when the panel appears. When the panel
        /// is hidden, it writes them back and saves them, so changes made on the panel are stored
        /// each time it closes.
        /// </summary>
        void ManualTestPanel_VisibleChanged(object sender, EventArgs e)
        {

            // The null-conditional check treats a sender that is not a Panel as hidden, so such a
            // sender falls into the save branch.
            if ((sender as Panel)?.Visible == true)
            {
                autoStartSamplingCheckBox.Checked = settings.StartSamplingAutomatically;
                autoStopSamplingCheckBox.Checked = settings.StopSamplingAutomatically;
                samplingIntervaltextBox.Text = settings.SamplingInterval.ToString();
                manualTestRecordingLabel.Text = string.Empty;
                manualTestPointsCollectedLabel.Text = string.Empty;
                // Opening the panel shows the slide-out controls and hides the max RPM panel. The
                // start button is left as the only enabled test button.
                SlideoutPanel.Visible = true;
                setMaxRpmPanel.Visible = false;
                manualTestControlsPanel.Visible = true;
                manualTestMessagesLabel.Text = GenerateMessageForManualTest();
                manualTestStartReadyButton.Enabled = true;
                manualTestStopButton.Enabled = false;
                manualTestBackCancelButton.Enabled = false;
                if (autoStartSamplingCheckBox.Checked)
                {
                    manualTestStartReadyButton.Text = rm.GetString("Ready");
                }
                else
                {
                    manualTestStartReadyButton.Text = rm.GetString("Start_Sampling");
                }
                manualTestStopButton.Visible = !(autoStopSamplingCheckBox.Checked);
            }

            else
            {

                settings.StartSamplingAutomatically = autoStartSamplingCheckBox.Checked;
                settings.StopSamplingAutomatically = autoStopSamplingCheckBox.Checked;
                double samplingInterval;
                // double.TryParse uses the current culture, so whether a comma or a point is the
                // decimal separator depends on regional settings. Text that fails to parse leaves
                // the stored SamplingInterval unchanged. The two checkbox values are copied in
                // every case.
                if (double.TryParse(samplingIntervaltextBox.Text, out samplingInterval))
                {
                    settings.SamplingInterval = samplingInterval;
                }

                // Settings are saved on every hide, even when nothing has changed.
                settings.SaveSettings();
            }
        }

        void ChartPanel_VisibleChanged(object sender, EventArgs e)
        {

            // Disables both test buttons whenever the chart panel is shown while the link is not
            // connected. This handler only disables them and never enables them.
            if ((sender as Panel)?.Visible == true && LinkAction == LinkStatus.notConnected)
            {
                automaticTestButton.Enabled = false;
                manualTestButton.Enabled = false;
            }
        }


        // open your page in browser upon click

        void LinkLabel3_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            // Each link opens whatever string is stored in its label's Tag, so a destination is
            // changed on the label, not here. The same body is repeated for every link label
            // below.
            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel4_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel5_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }


        void LinkLabel6_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel2_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel8_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void LinkLabel7_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            System.Diagnostics.Process.Start((sender as LinkLabel)?.Tag as string);
        }

        void MainForm_Shown(object sender, EventArgs e)
        {

            // Placeholder text stays in both boxes until a reading is written into them.
            realtimeGripForceTextBox.Text = "****";
            realtimeRPMtextBox.Text = "****";
        }

        void SensorSimulationTimer_Tick(object sender, EventArgs e)
        {

            // Each timer tick makes one call to SerialPort_DataReceived_Simulated, so the timer
            // interval sets how often that call happens.
            SerialPort_DataReceived_Simulated();
        }

        /// <summary>
        /// Background loop for the automatic test. Each pass runs the case for the current
        /// AutomaticTestAction, then checks for done, canceled and abort, then sleeps 100 ms. UI
        /// work goes to the UI thread through Invoke, which blocks this thread until the delegate
        /// finishes. Several cases set idle, which ends the loop, so one run of this method covers
        /// only part of a test.
        /// </summary>
        void AutomaticTestThread()
        {

            // tempRPM and tempString are written inside Invoke delegates and read after them
            // within the same pass. This works because Invoke is synchronous.
            int tempRPM = 0;
            string tempString = string.Empty;
            // Holds the block number read on the current pass. It is compared with prevBlockNumber
            // so that each new dwell block yields at most one point.
            int currentBlockNumber = 0;
            // Set once the first point has been taken. Until then the end-of-program checks are
            // skipped, so collection cannot end before any data has arrived.
            bool started = false;

            // The loop also ends when stopAutomaticTestThread is set, which the canceled and abort
            // paths do themselves.
            while (AutomaticTestAction != AutomaticTestStatus.idle && stopAutomaticTestThread == false)
            {

                switch (AutomaticTestAction)
                {

                    case AutomaticTestStatus.starting:

                        {
                            // Shows the automatic test panel, hides the other panels and sets
                            // idle, so this run of the loop ends once the panel is visible.
                            Invoke((MethodInvoker)(() =>
                            {

                                chartPanel.Visible = false;
                                dualChartPanel.Visible = false;
                                manualTestPanel.Visible = false;
                                manualTestButton.Enabled = false;
                                setMaxRpmButton.Visible = false;
                                setMaxRpmPanel.Visible = false;
                                SlideoutPanel.Visible = false;
                                automaticTestPanel.Visible = true;
                                AutomaticTestAction = AutomaticTestStatus.idle;
                            }));

                            break;
                        }
                    
                    // Writes the generated program file and, in OSP mode, selects it for
                    // execution. Only a valid file moves the state to machineReady. Otherwise the
                    // state stays preparingMachine, and the next pass, 100 ms later, generates the
                    // file again.
                    case AutomaticTestStatus.preparingMachine:
                        {
                            Invoke((MethodInvoker)(() =>
                            {
                                bool validProgram;


                                string generatedProgramPath = Path.Combine(defaultProgramPath, forceTestProgramName);

                                validProgram = CreateGcodeFile(generatedProgramPath);

                                if (validProgram)
                                {
                                    // A failure to select the program is logged and shown on the
                                    // label. The state still moves to machineReady, because
                                    // validProgram is already true at this point.
                                    if (appMode == AppMode.OSPmode) // CNC connected data collection (Auto. Test || Manual Test)
                                    {
                                        try
                                        {
                                            SetProgramForExecution(generatedProgramPath);
                                            generatedProgramLabel.Text = rm.GetString("Gcode1");
                                        }

                                        catch (Exception)
                                        {
                                            generatedProgramLabel.Text = rm.GetString("Gcode3");
                                            LogLineFromThread(rm.GetString("Gcode3"));

                                        }
                                    }
                                    else
                                    {
                                        generatedProgramLabel.Text = rm.GetString("Gcode1");
                                    }

                                    AutomaticTestAction = AutomaticTestStatus.machineReady;

                                }
                                else
                                {
                                    generatedProgramLabel.Text = rm.GetString("Gcode5");
                                }
                            }
                            ));

                            break;
                        }

                    case AutomaticTestStatus.machineReady:
                        {
                            Invoke((MethodInvoker)(() =>
                            {

                                startAutomaticTestButton.Enabled = true;
                            }));
                            // This idle write runs on the worker thread, outside Invoke, after the
                            // start button has been enabled, and it ends this run of the loop.
                            AutomaticTestAction = AutomaticTestStatus.idle;
                            break;
                        }

                    case AutomaticTestStatus.readyForDataCollection:
                        {

                            // Resets the force-RPM chart for a new run and switches to the first
                            // tab. The state then moves to collectingData after the pause below.
                            Invoke((MethodInvoker)(() =>
                            {
                                mainTabControl.SelectedIndex = 0;  // switch to livedata tabPage
                                // The bar gets one step per RPM step, rounded up. For example, min
                                // 500, max 3000 and step 300 give Ceiling(2500 / 300) =
                                // Ceiling(8.33) = 9. Converting the difference to double before
                                // dividing keeps the fraction, so Ceiling can round it up.
                                pointsProgressBar.Maximum = ((int)Math.Ceiling(Convert.ToDouble(settings.AutomaticTestMaxRPM - settings.AutomaticTestMinRPM) / settings.AutomaticTestStepsRPM));
                                pointsProgressBar.Visible = true;
                                pointsProgressBar.Value = 0;
                                forceRpmCallout.Visible = false;

                                //Clean out all of previous data points on the chart.

                                forceRpmChartControl.Series[0].Points.Clear();

                                // we are going to grip a test tube so assume we will read some positive value
                                // therefore we prepare the chart for a balanced view around this value

                                if (settings.SensorUnits == Units.lbf)
                                {
                                    // The Y window is set around the live force and extends
                                    // further below it than above. A reading of 1000 lbf gives an
                                    // axis from -3000 to 3000. kgf and the other unit use offsets
                                    // of 200/400 and 500/1000 in the same way.
                                    forceRpmChartControl.ChartAreas[0].AxisY.Maximum = realtimeGripForce + 2000;
                                    forceRpmChartControl.ChartAreas[0].AxisY.Minimum = realtimeGripForce - 4000;
                                }

                                else if (settings.SensorUnits == Units.kgf)
                                {
                                    forceRpmChartControl.ChartAreas[0].AxisY.Maximum = realtimeGripForce + 200;
                                    forceRpmChartControl.ChartAreas[0].AxisY.Minimum = realtimeGripForce - 400;
                                }

                                else
                                {
                                    forceRpmChartControl.ChartAreas[0].AxisY.Maximum = realtimeGripForce + 500;
                                    forceRpmChartControl.ChartAreas[0].AxisY.Minimum = realtimeGripForce - 1000;
                                }

                                // X runs from just below zero to 20% above the top test speed. For
                                // example, 3000 RPM gives an axis from -10 to 3600, leaving room
                                // for the last point.
                                forceRpmChartControl.ChartAreas[0].AxisX.Maximum = settings.AutomaticTestMaxRPM * 1.2;
                                forceRpmChartControl.ChartAreas[0].AxisX.Minimum = -10;
                                // Both cursor positions are set to double.MinValue, far outside
                                // any axis range of this chart.
                                forceRpmChartControl.ChartAreas[0].CursorX.Position = double.MinValue;
                                forceRpmChartControl.ChartAreas[0].CursorY.Position = double.MinValue;



                                forceRpmChartControl.ChartAreas[0].AxisX.IntervalAutoMode = IntervalAutoMode.FixedCount;
                                forceRpmChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.FixedCount;
                                forceRpmChartControl.ChartAreas[0].AxisX.IntervalType = DateTimeIntervalType.Auto;
                                forceRpmChartControl.ChartAreas[0].AxisY.IntervalType = DateTimeIntervalType.Auto;


                                // An Interval of 0 leaves the force-time chart's Y label spacing
                                // to automatic calculation.
                                forceTimeChartControl.ChartAreas[0].AxisY.Interval = 0d;

                                if (appMode == AppMode.OSPmode)
                                {

                                    // Retrieve Sub. No.

                                    SetCNCSubSystem();

                                }

                                forceRpmChartControl.Series[0].Points.Clear();

                            }));



                            // Allow the callouts being displayed when we collect points
                            // this gives the user real time feedback about the RPM & Force Rv.

                            allowCallouts = true;

                            // counter and prevBlockNumber restart at 0, so the first dwell block
                            // with a positive number produces a point.
                            counter = 0;
                            prevBlockNumber = 0;
                            // The live value refresh stops during collection. processData, done,
                            // canceled and abort each start it again.
                            updateRealtimeValuesTimer.Stop();

                            // We need some time for the chart scheme to take effect
                            // locking the main thread for a second while UI initialize
                            // results in a strange overall chart behavior (when ZoomPanControllerMouseUp() event fires)

                            Thread.Sleep(500);

                            LogLineFromThread(rm.GetString("startDataCollection"));
                            started = false;
                            // This is set outside Invoke and after the pause, so collectingData
                            // begins only once the chart setup has finished.
                            AutomaticTestAction = AutomaticTestStatus.collectingData;

                            break;
                        }

                    case AutomaticTestStatus.collectingData:
                        {
                            // In OSP mode a point is taken only while the controller is executing
                            // a G04 dwell block whose number is higher than the last one sampled,
                            // so each dwell in the program yields at most one point.
                            if (appMode == AppMode.OSPmode)  // COLLECTING DATA FROM CNC
                            {
                                Invoke((MethodInvoker)(() =>
                                {
                                    // The three machine queries run inside a single Invoke with
                                    // 100 ms between them, so the UI thread stays busy for their
                                    // whole duration.
                                    tempString = GetExecutingBlock();
                                    Thread.Sleep(100);
                                    currentBlockNumber = GetCurrentBlockNumber();
                                    Thread.Sleep(100);
                                    tempRPM = GetRPMfromMachine();
                                    Thread.Sleep(100);

                                    // Example: blocks 12 and 14 are both dwell blocks. At block
                                    // 12, with prevBlockNumber 0, a point is added and
                                    // prevBlockNumber takes the block number read after the wait.
                                    // Later passes in block 12 are then skipped until block 14
                                    // appears.
                                    if (tempString.StartsWith("G04", StringComparison.CurrentCulture) &&
                                        currentBlockNumber > prevBlockNumber)
                                    {

                                        Thread.Sleep(500); // Wait for 0.5 seconds. Give a chance to read the software inside the Osp communication procedure.
                                                           // This time is required. We noticed there is some delay between the RPM value stored by CNC, against
                                                           // the time adquisition by the Sensor. The time parameter can be adjusted for faster machines.


                                        // Add data to the chart and update the graphing Point Progress Bar

                                        AddDataPointToChart(forceRpmChartControl, tempRPM, realtimeGripForce);

                                        pointsProgressBar.PerformStep();
                                        pointsProgressBar.CreateGraphics().DrawString("Collecting Data", new Font("Arial", (float)8.0, FontStyle.Bold), Brushes.Black,
                                            new PointF(pointsProgressBar.Width / 2 - 35, pointsProgressBar.Height / 2 - 7));

                                        // The force value is the latest realtimeGripForce, read
                                        // after the 0.5 s wait. It is paired with the RPM value
                                        // read before the wait.
                                        LogLineFromThread("Added Point: " + realtimeGripForce + " " + tempRPM);

                                        // The block number is read again instead of reusing
                                        // currentBlockNumber, so a block change during the wait is
                                        // also recorded.
                                        prevBlockNumber = GetCurrentBlockNumber();
                                        // Clearing tempString means the M02 test below cannot
                                        // match in the same pass that added a point. In that pass,
                                        // only IsProgramRunning can end collection.
                                        tempString = string.Empty;

                                        started = true;

                                    }


                                    if (started)
                                    {
                                        // If the actual executing block contains M02 command it means the program is about to end. However the last point might has not been
                                        // added jet to the chart. Check whether Subc0 is still running in order to become sure that the last point has been added
                                        // to the chart.

                                        if (tempString.StartsWith("M02", StringComparison.CurrentCulture) ||
                                            IsProgramRunning() == 0) // Note: program is ending or has been ended
                                        {
                                            pointsProgressBar.PerformStep(); // To complete the progress bar
                                            LogLineFromThread("Point collection ended");


                                            AutomaticTestAction = AutomaticTestStatus.processData; // End thread loop
                                        }
                                    }

                                    // The refresh timer is stopped, so the live text boxes are
                                    // updated here on every pass instead, and realtimeRPM takes
                                    // the machine value.
                                    realtimeGripForceTextBox.Text = realtimeGripForce.ToString();
                                    realtimeRPM = tempRPM;
                                    realtimeRPMtextBox.Text = realtimeRPM.ToString();

                                    Thread.Sleep(200); // increases the response delay, but no recommended to deactivate

                                }));
                            }

                            else     // ONLY GETTING RPMs AND FORCE DATA (NO CNC DATA COLLECTION)
                            {
                                // Without a CNC connection, a point is added from the current
                                // realtimeRPM and realtimeGripForce on every pass, about every 100
                                // ms plus the time spent in the delegate. This branch never
                                // changes the state, so sampling continues until other code sets a
                                // new state.
                                Invoke((MethodInvoker)(() =>
                                {
                                    AddDataPointToChart(forceRpmChartControl, realtimeRPM, realtimeGripForce);
                                    pointsProgressBar.PerformStep();
                                    pointsProgressBar.CreateGraphics().DrawString("Collecting Data", new Font("Arial", (float)8.0, FontStyle.Bold), Brushes.Black,
                                        new PointF(pointsProgressBar.Width / 2 - 35, pointsProgressBar.Height / 2 - 7));

                                    LogLineFromThread("Added Point: " + realtimeGripForce + " " + realtimeRPM);

                                }));
                            }
                            break;
                        }

                    case AutomaticTestStatus.processData:
                        {

                            // Finishes the run. It restarts the refresh timer, marks the series as
                            // holding valid data, fills the progress bar and, when there are more
                            // than five points, replaces the plotted points with the smoothed set
                            // before fitting the view.
                            Invoke((MethodInvoker)(() =>
                            {

                                updateRealtimeValuesTimer.Start();
                                LogLineFromThread(forceRpmChartControl.Series[0].Points.Count + " points collected");
                                LogLineFromThread(rm.GetString("scaling_chart"));
                                forceRpmChartControl.Series[0].Tag = "Valid Data";
                                pointsProgressBar.Value = pointsProgressBar.Maximum; //Complete the progress bar just in case, in some cases step was not completely done.
                                pointsProgressBar.Update();
                                pointsProgressBar.Visible = false;
                                setMaxRpmButton.Enabled = true;


                                // Apply smooth filter because after sorting data by rpm some outliers can remain

                                if (forceRpmChartControl.Series[0].Points.Count > 5)
                                {
                                    // Smoothing runs only with six points or more, for the
                                    // degree-5 fit. The smoothed list is dumped to a file first. Both
                                    // series are then cleared, so the chart holds only smoothed
                                    // values.
                                    List<DataPoint> dataPointResult = SmoothSeries(forceRpmChartControl.Series[0].Points.ToList(), 5);
                                    DumpPointSeriesOnFile(dataPointResult);
                                    forceRpmChartControl.Series[0].Points.Clear();
                                    forceRpmChartControl.Series[1].Points.Clear();
                                    foreach (DataPoint p in dataPointResult)
                                    {
                                        AddDataPointToChart(forceRpmChartControl, p.XValue, p.YValues[0]);
                                    }
                                }

                                forceRpmChartControl.Invalidate();
                                forceRpmChartControl.Update();



                                // The fit happens after the smoothed points are in place, so the
                                // view matches what is finally plotted.
                                FitChartView(forceRpmChartControl);

                                // add points to excel file if the user wants to

                                if (settings.EnableDataCollection == true)
                                {
                                    // The next state writes the Excel file outside Invoke, on this
                                    // worker thread, so the UI thread is not held during file
                                    // output.
                                    AutomaticTestAction = AutomaticTestStatus.createExcelFile;

                                }

                                else
                                {
                                    AutomaticTestAction = AutomaticTestStatus.done;      // this will let us know that we finished the thread loop

                                }

                            }));

                            break;

                        }

                    case AutomaticTestStatus.createExcelFile:
                        {
                            // add points to excel file if the user wants to

                            if (settings.EnableDataCollection == true)
                            {
                                // EnableDataCollection is checked again here, so changing the
                                // setting between processData and this pass skips the file. The
                                // state becomes done in either case.
                                OutputExcelFile();
                            }

                            AutomaticTestAction = AutomaticTestStatus.done;     // this will let us know that we finished the thread loop
                            break;

                        }
                }


                // done, canceled and abort are checked after the switch, so a state set by a
                // case's own delegate is handled in the same pass, without the 100 ms sleep.
                if (AutomaticTestAction == AutomaticTestStatus.done)

                {
                    // Now that we need again the main thread (UI) we abort this thread loop

                    Invoke((MethodInvoker)(() =>
                    {
                        updateRealtimeValuesTimer.Start(); // we begin updating RPM & Force widgets
                        automaticTestButton.Text = rm.GetString("Automatic_Test");
                        // This 250 ms pause runs on the UI thread, inside the delegate.
                        Thread.Sleep(250);
                        pointsProgressBar.Visible = false;
                        allowCallouts = true;
                        canConnectDisconnect = true;
                        enableTabChange = true;
                        LogLineFromThread("Test completed");
                        setMaxRpmButton.Visible = true;
                        manualTestButton.Enabled = true;
                    }));

                    break;
                }


                // Cancel brings back the chart panel. A partial run with at least one point is
                // kept and marked valid; an empty run is cleared with EmptyChartControl.
                if (AutomaticTestAction == AutomaticTestStatus.canceled)

                {
                    // Now that we need again the main thread (UI) we abort this thread loop

                    Invoke((MethodInvoker)(() =>
                    {
                        updateRealtimeValuesTimer.Start();
                        automaticTestPanel.Visible = false;
                        automaticTestButton.Text = rm.GetString("Automatic_Test");
                        pointsProgressBar.Visible = false;

                        if (forceRpmChartControl.Series[0].Points.Count > 0)
                        {
                            forceRpmChartControl.Series[0].Tag = "Valid Data";
                        }

                        else
                        {
                            EmptyChartControl(forceRpmChartControl);
                        }

                        stopAutomaticTestThread = true;
                        canConnectDisconnect = true;
                        enableTabChange = true;

                        chartPanel.Visible = true;

                        LogLineFromThread(rm.GetString("Test_Canceled"));


                    }));

                    break;
                }

                // Abort does no UI work inside the loop. It only sets flags, and the Invoke after
                // the loop closes the form.
                if (AutomaticTestAction == AutomaticTestStatus.abort)

                {
                    updateRealtimeValuesTimer.Start(); // we begin updating RPM & Force widgets
                    stopAutomaticTestThread = true;
                    closeForm = true;
                    // Now that we need again the main thread (UI) we abort this thread loop
                    break;
                }

                // Pause between passes. In OSP mode, collectingData adds its own sleeps inside
                // Invoke on top of this one.
                Thread.Sleep(100);
            }

            // Runs after every exit from the loop, but closes the form only when closeForm is set,
            // which in this method happens only on abort.
            Invoke((MethodInvoker)(() =>
            {

                if (closeForm)
                {
                    Close();

                }

            }));
        }

        /// <summary>
        /// Background loop for the manual test, built the same way as the automatic loop. Each pass
        /// handles the current ManualTestAction, checks idle and abort, then sleeps for the
        /// sampling interval while collecting and 100 ms otherwise. The starting state has no case,
        /// so after a cancel the loop keeps passing every 100 ms until a start click sets a new
        /// state.
        /// </summary>
        void ManualTestThread()
        {

            int tempRPM = 0;

            // If the state is idle on entry, the loop body never runs and the method goes straight
            // to the closing check.
            while (ManualTestAction != ManualTestStatus.idle && stopManualTestThread == false)
            {

                switch (ManualTestAction)
                {

                    // Waits for the RPM to rise. Any reading below 6 restarts the stopwatch. Once
                    // readings of 6 or more have lasted 500 ms, the test moves to
                    // readyForDataCollection. With 100 ms passes, that takes about five high
                    // readings in a row.
                    case ManualTestStatus.waitForAutoStart:
                        {
                            // This message is logged on every waiting pass, roughly ten times a
                            // second.
                            LogLineFromThread(rm.GetString("String44"));

                            updateRealtimeValuesTimer.Stop();

                            if (!autoStartStopWatch.IsRunning)
                            {
                                // Just in case the user disables auto. stop sampling with and ongoing test
                                autoStartStopWatch.Start();
                            }

                            // The machine is queried on this worker thread, outside Invoke, unlike
                            // the queries in the automatic loop.
                            if (GetRPMfromMachine() < 6)
                            {
                                autoStartStopWatch.Restart();

                            }

                            else if (autoStartStopWatch.ElapsedMilliseconds >= 500)
                            {
                                ManualTestAction = ManualTestStatus.readyForDataCollection;
                                autoStartStopWatch.Stop();

                            }

                            break;
                        }

                    case ManualTestStatus.readyForDataCollection:
                        {
                            // Prepares the dual charts and plots the first point at time 0. The
                            // state moves to collectingData inside the same delegate.
                            Invoke((MethodInvoker)delegate
                            {
                                manualTestPanel.Visible = false;
                                dualChartPanel.Visible = true;
                                manualTestStopButton.Enabled = true;
                                manualTestStartReadyButton.Enabled = false; // Prevents user from clicking more than one time
                                manualTestBackCancelButton.Text = rm.GetString("Cancel");
                                manualTestBackCancelButton.Image = Properties.Resources.Close;
                                manualTestBackCancelButton.Enabled = true;
                                PrepareForceRpmTimeCharts();
                                counter = 0;
                                manualTestRecordingLabel.Text = rm.GetString("startDataCollection");

                                // what about if the Collect Data from the master checkbox is not checked?
                                // does it matter if the user stops collecting? we will collect and we will keep the
                                // data in order not to mess the implementation

                                LogLineFromThread(rm.GetString("startDataCollection"));

                                AddDataPointToChart(forceTimeChartControl, 0, realtimeGripForce);
                                AddDataPointToChart(rpmTimeChartControl, 0, realtimeRPM);
                                manualTestPointsCollectedLabel.Text = "1 " + rm.GetString("Point_Collected");

                                ManualTestAction = ManualTestStatus.collectingData;
                            });

                            break;
                        }

                    case ManualTestStatus.collectingData:
                        {

                            Invoke((MethodInvoker)delegate
                            {

                                // One force point and one RPM point are added per pass at time
                                // counter × SamplingInterval / 1000 seconds. With 100 ms and
                                // counter 15, both points go at X = 1.5.
                                counter += 1;

                                // Add data to the chart

                                AddDataPointToChart(forceTimeChartControl, counter * settings.SamplingInterval / 1000, realtimeGripForce);
                                AddDataPointToChart(rpmTimeChartControl, counter * settings.SamplingInterval / 1000, realtimeRPM);
                                manualTestPointsCollectedLabel.Text = counter + " " + rm.GetString("Point_Collected");
                            });

                            // Auto stop mirrors auto start. Any reading above 5 restarts the
                            // stopwatch, and 1000 ms of readings at 5 or less moves the test to
                            // processData.
                            if (settings.StopSamplingAutomatically)
                            {
                                if (!autoStopStopWatch.IsRunning)
                                {
                                    // Just in case the user enables auto. stop sampling with and ongoing test
                                    autoStopStopWatch.Start();
                                }

                                if (GetRPMfromMachine() > 5)
                                {
                                    autoStopStopWatch.Restart();

                                }

                                else if (autoStopStopWatch.ElapsedMilliseconds >= 1000)
                                {
                                    ManualTestAction = ManualTestStatus.processData;
                                    autoStopStopWatch.Stop();

                                }
                            }

                            // Any of the three stop conditions ends collection. Because the state
                            // is no longer collectingData, the sleep falls to 100 ms, and
                            // processData runs on the next pass.
                            if (forceTimeChartControl.Series[0].Points.Count >= 2000)
                            {
                                // Limited to 2000 points or 200 seconds at 100 ms Sampling Rate
                                ManualTestAction = ManualTestStatus.processData;
                                autoStopStopWatch.Stop();
                            }

                            if (LinkAction == LinkStatus.notConnected)
                            {
                                // The user unplug the sensor via Hardware. Stop Task.
                                ManualTestAction = ManualTestStatus.processData;
                                autoStopStopWatch.Stop();
                            }

                            break;
                        }

                    case ManualTestStatus.processData:
                        {
                            // Restores the setup panel. If force points exist, both charts are
                            // marked valid; otherwise both are cleared. Then the spacing of the
                            // force axis labels is chosen.
                            Invoke((MethodInvoker)delegate
                            {

                                updateRealtimeValuesTimer.Start();
                                manualTestPanel.Visible = true;
                                dualChartPanel.Visible = false;
                                manualTestStartReadyButton.Enabled = !(LinkAction == LinkStatus.notConnected);
                                manualTestStopButton.Enabled = false;
                                manualTestBackCancelButton.Text = rm.GetString("Back");
                                manualTestBackCancelButton.Image = Properties.Resources.Media_Back;
                                manualTestBackCancelButton.Enabled = false;

                                if (forceTimeChartControl.Series[0].Points.Count > 0)
                                {
                                    forceTimeChartControl.Series[0].Tag = "Valid Data";
                                    rpmTimeChartControl.Series[0].Tag = "Valid Data";
                                }

                                else
                                {
                                    EmptyChartControl(forceTimeChartControl);
                                    EmptyChartControl(rpmTimeChartControl);
                                }

                                // A Y span of 5000 or more gets labels every 2000 units. Smaller
                                // spans use 0, which leaves the spacing to the chart. For example,
                                // -1000 to 4500 spans 5500, so labels fall every 2000.
                                if ((int)(forceTimeChartControl.ChartAreas[0].AxisY.Maximum - forceTimeChartControl.ChartAreas[0].AxisY.Minimum) >= 5000)
                                {
                                    forceTimeChartControl.ChartAreas[0].AxisY.Interval = 2000;
                                    forceTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;
                                }
                                else
                                {
                                    forceTimeChartControl.ChartAreas[0].AxisY.Interval = 0;
                                    forceTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;
                                }

                                ManualTestAction = ManualTestStatus.createExcelFile;
                            });

                            break;
                        }

                    case ManualTestStatus.createExcelFile:
                        {
                            // In this method the createExcelFile state writes no file. It only
                            // moves to idle, which ends the loop.
                            ManualTestAction = ManualTestStatus.idle;
                            break;
                        }

                    case ManualTestStatus.canceled:
                        {
                            // Cancel restores the panels and moves to starting, not idle. The
                            // thread keeps running, and a later start click in the starting state
                            // is picked up by this same loop.
                            Invoke((MethodInvoker)delegate
                            {
                                updateRealtimeValuesTimer.Start();
                                manualTestPanel.Visible = true;
                                dualChartPanel.Visible = false;
                                manualTestStartReadyButton.Enabled = !(LinkAction == LinkStatus.notConnected);
                                manualTestStopButton.Enabled = false;
                                manualTestBackCancelButton.Text = rm.GetString("Back");
                                manualTestBackCancelButton.Image = Properties.Resources.Media_Back;
                                manualTestBackCancelButton.Enabled = false;
                            });
                            ManualTestAction = ManualTestStatus.starting;
                            break;
                        }
                }

                // Idle re-enables the automatic test button and tab changes, then breaks out of
                // the loop. The closing check after the loop still runs.
                if (ManualTestAction == ManualTestStatus.idle)

                {
                    // Release the main thread (UI) so we abort this thread loop

                    Invoke((MethodInvoker)delegate
                    {
                        // Release automatic button until manual test process ends.

                        automaticTestButton.Enabled = true;
                        setMaxRpmButton.Visible = true;
                        canConnectDisconnect = true;
                        enableTabChange = true;

                        LogLineFromThread(rm.GetString("String41"));
                    });

                    break;
                }

                // As in the automatic loop, abort only sets flags here, and the form closes after
                // the loop.
                if (ManualTestAction == ManualTestStatus.abort)

                {
                    updateRealtimeValuesTimer.Start(); // we begin updating RPM & Force widgets
                    stopManualTestThread = true;
                    closeForm = true;

                    // Release the main thread (UI) and we abort this thread loop
                    break;
                }

                // Plotted times come from counter and the setting, not from a clock, so the time
                // axis assumes each pass takes exactly the interval. The cast drops any fraction:
                // a 100.5 ms interval sleeps 100 ms.
                Thread.Sleep(ManualTestAction == ManualTestStatus.collectingData ? (int)settings.SamplingInterval : 100);
            }

            // All that follows is done anyway if manualTestMethod() finishes in this moment.
            // This is the way to establish communication with main thread (UI) after manualTestThread ends.

            Invoke((MethodInvoker)(() =>
            {
                // Closes the form only when closeForm is set, which this method does on abort.
                if (closeForm)
                {
                    this.Close();

                }

            }));
        }

        void SensorConnectionWorker_RunWorkerCompleted(Object sender,
      System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
        }
    }
}
