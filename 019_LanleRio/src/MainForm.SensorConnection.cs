/*
 * Runs the serial link to the grip sensor as a state machine on a background worker thread: every
 * 200 ms the loop reads LinkAction, does one step for that state and usually sets the next one.
 * The normal path is openPort, waitPortOpened, linkActive, setInitialUnits, then connected, which
 * cycles through testLink while the link lasts. Failures go through canceled or linkNotWorking to
 * disconnect, disconnected and finally notConnected, which has no case, so the loop idles until
 * LinkAction is changed again. The states share serialPort, the counters, serialDataIn and
 * sensorOutputStrings, and every control update goes through Invoke, which blocks the worker until
 * the UI thread has run it. Dispose also frees two extra objects with the form's components.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace LanleRio
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Loops forever and never sets e.Result; each pass handles one state, so a state that
        /// needs several tries simply leaves LinkAction unchanged and is run again on the next
        /// pass.
        /// </summary>
        private void SensorConnectionWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            while (true)
            {
                // This pause sets the pace of every counter below, so a limit of 20 passes means
                // at least about 4 seconds.
                System.Threading.Thread.Sleep(200);

                // A state with no case here, such as notConnected, falls through the switch and
                // the loop just keeps sleeping.
                switch (LinkAction)
                {
                    case LinkStatus.openPort:
                        // The port name is read from settings on every attempt, so clearing it in
                        // the canceled state affects the next connection.
                        serialPort.PortName = settings.ComPortName;
                        LogLineFromThread(rm.GetString("Opening") + " " + serialPort.PortName);

                        // Invoke runs the lambda on the UI thread and waits for it, so the button
                        // shows orange before Open is tried.
                        this.Invoke((MethodInvoker)(() =>
                        {
                            linkOnOffCheckBox.BackColor = Color.Orange;
                            linkOnOffCheckBox.Text = rm.GetString("Connecting");
                        }));

                        try
                        {
                            // If Open throws, LinkAction stays openPort and the open is retried on
                            // the next pass.
                            serialPort.Open();

                            // Mono's SerialPort never raises DataReceived: under Mono the stand-in in
                            // stubs/GripSensor raises it while the port stays open.
                            if (Type.GetType("Mono.Runtime") != null)
                            {
                                GripSensor.DataReceivedRaiser.Start(serialPort);
                            }

                            //open succes, reset penalty counter
                            connectionCounter = 0;
                            // connectionCounter was just zeroed, so waitPortOpened can reuse it as
                            // its own pass count.
                            LinkAction = LinkStatus.waitPortOpened;
                        }
                        catch (Exception)
                        {
                            // The counter goes 0 to 6 over six failed opens; the seventh failure
                            // finds 6 and cancels, so about 1.4 seconds of retries.
                            if (connectionCounter <= 5)
                            {
                                connectionCounter++;
                            }
                            else
                            {
                                LinkAction = LinkStatus.canceled;
                            }
                        }
                        break;

                    // check each 200ms if port is opened correctly, within 20 tries
                    case LinkStatus.waitPortOpened:
                        // Up to 20 passes; each open pass adds a 300 ms wait to the 200 ms sleep,
                        // so this waits at most about 10 seconds.
                        if (connectionCounter < 20)
                        {
                            if (serialPort.IsOpen)
                            {
                                LogLineFromThread(serialPort.PortName + " " + rm.GetString("opened"));

                                LogLineFromThread(rm.GetString("Test_link"));
                                // Gives the sensor time to send data, which lands in serialDataIn
                                // before the check below.
                                System.Threading.Thread.Sleep(300);

                                // Count() from Linq counts the characters, so only a 12-character
                                // string starting with "A" proves the link; anything else costs
                                // one pass.
                                if (serialDataIn.StartsWith("A", StringComparison.Ordinal) && serialDataIn.Count() == 12)
                                {
                                    LinkAction = LinkStatus.linkActive;
                                }
                                else
                                {
                                    connectionCounter++;
                                }
                            }
                            else
                            {
                                connectionCounter++;
                            }
                        }
                        else // penalty! abort connection action
                        {
                            LinkAction = LinkStatus.canceled;
                        }
                        break;

                    // Buffers are emptied before Close; any error while closing is only logged,
                    // and the state still moves on.
                    case LinkStatus.linkNotWorking:
                        if (serialPort.IsOpen)
                        {
                            try
                            {
                                serialPort.DiscardInBuffer();
                                serialPort.DiscardOutBuffer();
                                serialPort.Close();
                            }
                            catch
                            {
                                LogLineFromThread(rm.GetString("String27"));
                            }
                        }

                        this.Invoke((MethodInvoker)(() =>
                        {
                            linkOnOffCheckBox.BackColor = Color.Red;
                            linkOnOffCheckBox.Text = rm.GetString("Disconnected");
                            bluetoothPictureBox.Image = Properties.Resources.Bluetooth_logo;
                        }));

                        LogLineFromThread(rm.GetString("String30"));
                        // disconnect finds the port already closed, so it only stops the timer and
                        // blanks the values.
                        LinkAction = LinkStatus.disconnect;
                        break;

                    case LinkStatus.linkActive:
                        {
                            // Both the timer start and the button changes run on the UI thread
                            // before the counters below are reset.
                            this.Invoke((MethodInvoker)(() =>
                            {
                                updateRealtimeValuesTimer.Start();
                                linkOnOffCheckBox.BackColor = Color.Green;
                                linkOnOffCheckBox.Text = rm.GetString("Connected");
                                bluetoothPictureBox.Image = Properties.Resources.Bluetooth_logo___ON;

                                // Enable user to start a new test
                                if (canConnectDisconnect)
                                {
                                    // The test buttons are only enabled when canConnectDisconnect
                                    // is true.
                                    automaticTestButton.Enabled = true;
                                    manualTestButton.Enabled = true;
                                }

                                // Enable to start "manual test'
                                if (automaticTestPanel.Visible || manualTestPanel.Visible)
                                {
                                    // Test start buttons are enabled only if one of the test
                                    // panels is open at this moment.
                                    startAutomaticTestButton.Enabled = true;
                                    manualTestStartReadyButton.Enabled = true;
                                }

                                // testLink measures its 2000 ms limit from this stopwatch;
                                // disconnected stops it.
                                sensorLinkStopWatch.Start();

                                realtimeGripForceTextBox.Text = "0";
                                realtimeRPMtextBox.Text = "0";
                            }));

                            LogLineFromThread(rm.GetString("Sensor_succesfully_connected"));
                            LogLineFromThread(rm.GetString("sensor_resetting"));
                        }

                        // Zeroing all four counters here lets setInitialUnits, sensorReset and
                        // connected each start their pass counts from zero.
                        connectionCounter = 0;
                        sensorAliveCounter = 0;
                        changeUnitCounter = 0;
                        sensorResetCounter = 0;

                        LogLineFromThread(rm.GetString("String59"));
                        LinkAction = LinkStatus.setInitialUnits;
                        break;

                     case LinkStatus.setInitialUnits:
                        {
                            // Reset on every pass, so only the reply read in this same pass counts
                            // as success.
                            unitChangeSuccesfull = false;

                            // A units value matching none of the three cases sends nothing, so
                            // only the 20-pass limit below ends this state.
                            switch (settings.SensorUnits)
                            {
                                case MainForm.Units.N:
                                    SensorCommandFromThread("C00002M00000V00001E");
                                    System.Threading.Thread.Sleep(300);

                                    try
                                    {
                                        // Success means the last received string contains the sent
                                        // command with its leading C turned into R; Last() throws
                                        // on an empty list, the empty catch swallows it and the
                                        // pass counts as failed.
                                        if (sensorOutputStrings.Last().Contains("R00002M00000V00001E"))
                                        {
                                            unitChangeSuccesfull = true;
                                            LogLineFromThread(rm.GetString("String55"));
                                            PrevSystemUnits = Units.N;
                                        }
                                    }
                                    catch { }
                                    break;

                                case MainForm.Units.kgf:
                                    SensorCommandFromThread("C00002M00000V00002E");
                                    System.Threading.Thread.Sleep(300);

                                    try
                                    {
                                        if (sensorOutputStrings.Last().Contains("R00002M00000V00002E"))
                                        {
                                            unitChangeSuccesfull = true;
                                            LogLineFromThread(rm.GetString("String56"));
                                            PrevSystemUnits = Units.kgf;
                                        }
                                    }
                                    catch { }
                                    break;

                                case MainForm.Units.lbf:
                                    SensorCommandFromThread("C00002M00000V00000E");
                                    System.Threading.Thread.Sleep(300);

                                    try
                                    {
                                        if (sensorOutputStrings.Last().Contains("R00002M00000V00000E"))
                                        {
                                            unitChangeSuccesfull = true;
                                            LogLineFromThread(rm.GetString("String57"));
                                            PrevSystemUnits = Units.lbf;
                                        }
                                    }
                                    catch { }
                                    break;
                            }

                            // Counted before the limit test, so the 21st failed pass gives 21 > 20
                            // and ends the retries.
                            changeUnitCounter++;

                            if (unitChangeSuccesfull)
                            {
                                // On success one more command is sent before the cyclic connected
                                // state begins.
                                SensorCommandFromThread("C00001M00000V00001E");
                                LinkAction = LinkStatus.connected;
                            }

                            if (changeUnitCounter > 20)
                            {
                                LogLineFromThread(rm.GetString("Error2"));
                                // After the limit the link is kept as connected even though the
                                // units were not confirmed; only the Error2 message is logged.
                                LinkAction = LinkStatus.connected;
                            }
                        }
                        break;

                    case LinkStatus.sensorReset:
                        
                            // Cleared each pass so an earlier success cannot carry over.
                            sensorResetSuccesfull = false;
                            try
                            {
                                // Writes straight to the port so a write failure is caught here
                                // and sends the link to linkNotWorking; the break inside the catch
                                // leaves the switch and skips the reply check.
                                serialPort.WriteLine("C00011M00000V00000E");
                            }
                            catch
                            {
                                LinkAction = LinkStatus.linkNotWorking;
                                break;
                            }
                            System.Threading.Thread.Sleep(300);

                            try
                            {
                                // The same reply pattern as the units check, matched only up to
                                // the V; an empty list throws and counts as no reply.
                                if (sensorOutputStrings.Last().Contains("R00011M00000V"))
                                {
                                    LogLineFromThread(rm.GetString("task2"));
                                    sensorResetSuccesfull = true;
                                }
                            }
                            catch { }

                            if (sensorResetSuccesfull)
                            {
                                SensorCommandFromThread("C00001M00000V00001E");
                                LinkAction = LinkStatus.connected;
                            }

                            // Tested before the increment, unlike the units counter: passes see 0
                            // to 21, so the 22nd failed pass gives up and still goes to connected.
                            if (sensorResetCounter > 20)
                            {
                                LogLineFromThread(rm.GetString("Error2"));
                                LinkAction = LinkStatus.connected;
                            }

                            sensorResetCounter++;
                        
                        break;

                    case LinkStatus.disconnect:
                        // Closes only an open port; a close error is logged, not rethrown, so the
                        // disconnect always completes.
                        if (serialPort.IsOpen)
                        {
                            try
                            {
                                serialPort.Close();
                            }
                            catch
                            {
                                LogLineFromThread(rm.GetString("String27"));
                            }
                        }

                        this.Invoke((MethodInvoker)(() =>
                        {
                            // Any exception while stopping the timer or writing the text boxes is
                            // swallowed so the worker keeps running.
                            try
                            {
                                updateRealtimeValuesTimer.Stop();

                                if(realtimeGripForceTextBox!=null)
                                {
                                    // The asterisks mark that no live values are coming in.
                                    realtimeGripForceTextBox.Text = "****";
                                }

                                if (realtimeRPMtextBox != null)
                                {
                                    realtimeRPMtextBox.Text = "****";
                                }
                            }
                            catch
                            { }
                        }));

                        // Moves on to disconnected, which does the rest of the UI reset.
                        LinkAction = LinkStatus.disconnected;
                        break;

                    case LinkStatus.disconnected:
                        // Unchecking linkOnOffCheckBox here keeps the toggle in step with the
                        // closed port.
                        this.Invoke((MethodInvoker)(() =>
                        {
                            updateRealtimeValuesTimer.Stop();
                            linkOnOffCheckBox.BackColor = Color.Red;
                            linkOnOffCheckBox.Text = rm.GetString("Disconnected");
                            bluetoothPictureBox.Image = Properties.Resources.Bluetooth_logo;
                            linkOnOffCheckBox.Checked = false;
                            
                            // Abort test conditions (whatever they might be)
                            if (ManualTestAction == ManualTestStatus.canceled || AutomaticTestAction == AutomaticTestStatus.canceled)
                            {
                                // The test buttons are disabled only when one of the test statuses
                                // is canceled; otherwise they stay as they were.
                                automaticTestButton.Enabled = false;
                                manualTestButton.Enabled = false;
                            }

                            if (automaticTestPanel.Visible)
                            {
                                startAutomaticTestButton.Enabled = false;
                            }
                            else if (manualTestPanel.Visible)
                            {
                                manualTestStartReadyButton.Enabled = false;
                            }
                            else if (dualChartPanel.Visible)
                            {
                                // If the chart panel is open while a manual test waits or
                                // collects, the test moves to processData so the collected data is
                                // still processed.
                                if (ManualTestAction == ManualTestStatus.waitForAutoStart || ManualTestAction == ManualTestStatus.collectingData)
                                {
                                    ManualTestAction = ManualTestStatus.processData;
                                }
                            }
                        }));

                        LogLineFromThread(rm.GetString("Sensor_Disconnected"));
                        connectionCounter = 0;
                        sensorLinkStopWatch.Stop();
                        // notConnected has no case, so the loop now idles until LinkAction is set
                        // to another state.
                        LinkAction = LinkStatus.notConnected;
                        break;

                    case LinkStatus.canceled:
                        LogLineFromThread(rm.GetString("Connection_Canceled"));

                        // Clears the saved port name and stores the change.
                        settings.ComPortName = string.Empty;
                        settings.SaveSettings();

                        LinkAction = LinkStatus.disconnect;
                        break;

                    case LinkStatus.readSensor:
                        // While the port is closed nothing happens and the state stays readSensor,
                        // so it is checked again every pass.
                        if (!serialPort.IsOpen)
                        { }
                        else
                        {
                            // Eight queries spaced 300 ms apart, about 2.4 seconds in all; their
                            // replies are collected in sensorOutputStrings for the next state.
                            SensorCommandFromThread("C00026M00000V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00002V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00004V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00012V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00014V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00024V00000E");
                            System.Threading.Thread.Sleep(300);

                            SensorCommandFromThread("C00026M00048V00000E");
                            System.Threading.Thread.Sleep(300);
                            SensorCommandFromThread("C00026M00050V00000E");
                            System.Threading.Thread.Sleep(300);

                            LinkAction = LinkStatus.processSensorInfo;
                        }
                        break;

                    case LinkStatus.processSensorInfo:
                        // Waits, pass after pass, until at least eight strings have arrived; there
                        // is no limit on how long.
                        if (sensorOutputStrings.Count < 8)
                        { }
                        else
                        {
                            // Parsing runs on the UI thread; each reply is matched by its prefix,
                            // unmatched strings are ignored, and if a prefix occurs twice the
                            // later string wins.
                            this.Invoke((MethodInvoker)(() =>
                            {
                                foreach (string s in sensorOutputStrings)
                                {
                                    if (s.StartsWith("R00026M00000V", StringComparison.Ordinal))
                                    {
                                        // Index 13 is just past the V in the 13-character prefix,
                                        // so "R00026M00000V00042E" yields "00042", which
                                        // Convert.ToInt32 turns into "42".
                                        infoTextBox1.Text = Convert.ToInt32(s.Substring(13, 5)).ToString();
                                    }
                                    else if (s.StartsWith("R00026M00002V", StringComparison.Ordinal))
                                    {
                                        infoTextBox2.Text = s.Substring(13, 5);
                                    }
                                    else if (s.StartsWith("R00026M00004V", StringComparison.Ordinal))
                                    {
                                        // A reply with any other ending leaves infoTextBox3
                                        // unchanged.
                                        if (s.EndsWith("V00000E", StringComparison.Ordinal)) infoTextBox3.Text = rm.GetString("RPM_unavailable");
                                        else if (s.EndsWith("V00001E", StringComparison.Ordinal)) infoTextBox3.Text = rm.GetString("RPM_available");
                                        else if (s.EndsWith("V00004E", StringComparison.Ordinal)) infoTextBox3.Text = rm.GetString("RPM_available1");
                                    }
                                    else if (s.StartsWith("R00026M00012V", StringComparison.Ordinal))
                                    {
                                        infoTextBox4.Text = FormatDate(s.Substring(13, 5));
                                    }
                                    else if (s.StartsWith("R00026M00014V", StringComparison.Ordinal))
                                    {
                                        infoTextBox5.Text = FormatDate(s.Substring(13, 5));
                                    }
                                    else if (s.StartsWith("R00026M00024V", StringComparison.Ordinal))
                                    {
                                        infoTextBox6.Text = s.Substring(13, 5);
                                    }
                                    else if (s.StartsWith("R00026M00048V", StringComparison.Ordinal))
                                    {
                                        infoTextBox7.Text = s.Substring(13, 5);
                                    }
                                    else if (s.StartsWith("R00026M00050V", StringComparison.Ordinal))
                                    {
                                        infoTextBox8.Text = FormatDate(s.Substring(13, 5));
                                    }
                                }

                            }));

                            // Invoke has returned by now, so the list is cleared only after the UI
                            // thread has finished reading it.
                            sensorOutputStrings.Clear();

                            // If the port closed during the query, the link is taken down instead
                            // of resuming the cycle.
                            if (serialPort.IsOpen)
                            {
                                connectionCounter = 0;
                                sensorAliveCounter = 0;
                                LinkAction = LinkStatus.connected;
                            }
                            else
                            {
                                LinkAction = LinkStatus.disconnect;
                            }
                        }
                        break;
                        

                    // check if sensor is alive, each 2s
                        
                    case LinkStatus.testLink:
                        {
                            // Disconnects once 2000 ms or more have elapsed on
                            // sensorLinkStopWatch; otherwise the cycle resumes.
                            if (sensorLinkStopWatch.ElapsedMilliseconds >= 2000)
                            {
                                LinkAction = LinkStatus.disconnect;
                            }
                            else
                            {
                                LinkAction = LinkStatus.connected;
                            }
                        }
                        break;
                        

                    // Link establish and ready (as long as connection remain active, this will
                    // be called cyclically)
                        
                    case LinkStatus.connected:

                        // link alive's cyclic call has hit. Reset counter
                        if (sensorAliveCounter > 20)
                        {
                            // A value above 20 set anywhere is brought back to zero so the cycle
                            // below restarts cleanly.
                            sensorAliveCounter = 0;
                        }

                        // Penalty. Poll if port available
                        if (sensorAliveCounter == 20)
                        {
                            // Reached after 20 connected passes, so the link is tested about every
                            // 4 seconds, and the counter restarts from zero.
                            LinkAction = LinkStatus.testLink;
                            sensorAliveCounter = 0;
                        }
                        else
                        {
                            // Counts the connected passes between two link tests.
                            sensorAliveCounter++;
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Empty handler: the worker reports nothing through progress events.
        /// </summary>
        private void SensorConnectionWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        { }

        protected override void Dispose(bool disposing)
        {
            // The extra objects are disposed only when disposing is true and components is not
            // null, and always before the base class runs.
            if (disposing && (components != null))
            {
                components.Dispose();

                // dispose additional declared variables
                forceRpmCallout.Dispose();
                dataPointSerie.Dispose();
            }
            // Called last so the base Form releases its own resources after the fields above.
            base.Dispose(disposing);
        }
    }
}
