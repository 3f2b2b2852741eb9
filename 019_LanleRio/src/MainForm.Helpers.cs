/*
 * Hosts the main form's helpers for a spindle-grip test tool that runs either against a lathe or
 * mill control API (OSP mode) or standalone (PC mode). PrepareAPI picks the machine kind and its
 * spindle count, and the G-code builder and the G50 rewriter use that kind to choose spindle and
 * turret markers. Serial commands go out to the dynamometer. The force/RPM chart feeds the Excel
 * export. Logging, numeric input filters and chart callouts are shared by the UI and worker
 * threads, and the *FromThread variants marshal onto the UI thread through Invoke.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using System.Xml.Serialization;
using Microsoft.Win32;
using Lorvelio.CLDATAPI.DataAPI;
using OfficeOpenXml;
using OfficeOpenXml.Drawing.Chart;
using System.Reflection;

namespace LanleRio
{
    #region Main Form
    
    public partial class MainForm : System.Windows.Forms.Form
    {
        #region Lorvelio Variables
        
        /// <summary>
        /// PrepareAPI sets lathe right after the lathe API is built and then refines it from PLC
        /// spec codes into one of the lathe1T1SP to lathe3T2SP values; it stays lathe only if Init
        /// fails, and none means neither API could be built.
        /// </summary>
        public enum MachineType { lathe, lathe1T1SP, lathe2T1SP, lathe1T2SP, lathe2SP, lathe2T2SP, lathe3T2SP, mill, none };
        
        #endregion

        #region Private Variables

        /// <summary>
        /// OSPmode works on the control's active program through the API; PCmode is entered when
        /// Init fails, and SetG50 then takes its file from app settings.
        /// </summary>
        private enum AppMode { OSPmode, PCmode };

        #endregion

        #region Main

        /// <summary>
        /// Returns false only when neither API object could be built; after a failed Init it
        /// switches to PCmode and still returns true.
        /// </summary>
        private bool PrepareAPI()
        {
            // Up to three attempts, each trying the lathe API first and then the mill API, so a
            // lathe wins when both would succeed.
            for (int i = 0; i < 3; i++)
            {
                try
                {
                    lorvelioLatheMachine = new CMachine(Assembly.GetExecutingAssembly().GetName().Name);
                    Machine = MachineType.lathe;
                    break;
                }
                catch
                {
                    lorvelioLatheMachine = null;
                    // This is reset again when the mill attempt also fails, so Machine ends as
                    // none only if both constructors throw.
                    Machine = MachineType.none;
                }

                try
                {
                    objMillMachine = new Lorvelio.CMDATAPI.DataAPI.CMachine(Assembly.GetExecutingAssembly().GetName().Name);
                    Machine = MachineType.mill;
                    break;
                }
                catch
                {
                    objMillMachine = null;
                    Machine = MachineType.none;
                }

                // Reached only when both constructors threw in this attempt; the one-second pause
                // gives the control time before the next try, about three seconds at most.
                Thread.Sleep(1000);
            }

            if (lorvelioLatheMachine == null && objMillMachine == null)
            {
                return false;
            }

            if (Machine == MachineType.lathe)
            {
                try
                {
                    lorvelioLatheMachine.Init();
                    lorvelioLatheProgram = new CProgram();
                    lorvelioLatheSpecs = new CSpec();
                    lorvelioLatheCSpindle = new CSpindle();
                    lorvelioCommandLatheProgram = new Lorvelio.CLCMDAPI.CommandAPI.CProgram();
                    lorvelioLatheIO = new CIO();

                    machineName = lorvelioLatheSpecs.GetMachineName();
                    serialNumber = lorvelioLatheSpecs.GetMachineSerialNumber();

                    defaultProgramPath = lorvelioLatheProgram.GetDefaultProgramPath();

                    // The checks run from most to least specific, so order matters: bits (1,0) and
                    // (1,3) together with (61,7) give lathe3T2SP, and without (61,7) they give
                    // lathe2T2SP; (1,6) alone gives lathe2SP, (1,3) alone gives lathe1T2SP, (1,0)
                    // alone gives lathe2T1SP, and none of them gives lathe1T1SP.
                    if (lorvelioLatheSpecs.GetPLCSpecCode(1, 0) && lorvelioLatheSpecs.GetPLCSpecCode(1, 3) && lorvelioLatheSpecs.GetPLCSpecCode2(61, 7))
                    {
                        Machine = MachineType.lathe3T2SP;
                        settings.Spindles = 2;
                    }
                    else if (lorvelioLatheSpecs.GetPLCSpecCode(1, 0) && lorvelioLatheSpecs.GetPLCSpecCode(1, 3))
                    {
                        Machine = MachineType.lathe2T2SP;
                        settings.Spindles = 2;
                    }
                    else if (lorvelioLatheSpecs.GetPLCSpecCode(1, 6))
                    {
                        Machine = MachineType.lathe2SP;
                        settings.Spindles = 2;
                    }
                    else if (lorvelioLatheSpecs.GetPLCSpecCode(1, 3))
                    {
                        Machine = MachineType.lathe1T2SP;
                        settings.Spindles = 2;
                    }
                    else if (lorvelioLatheSpecs.GetPLCSpecCode(1, 0))
                    {
                        Machine = MachineType.lathe2T1SP;
                        settings.Spindles = 1;
                    }
                    else
                    {
                        Machine = MachineType.lathe1T1SP;
                        settings.Spindles = 1;
                    }

                    return true;

                }
                catch (Exception)
                {
                    // Machine keeps the value lathe here, so later checks for particular lathe
                    // subtypes all fail.
                    appMode = AppMode.PCmode;
                }
            }

            else if (Machine == MachineType.mill)
            {
                try
                {
                    // Mill machines get no spindle count or subtype here; settings.Spindles keeps
                    // whatever value it had.
                    objMillMachine.Init();
                    lorvelioMillProgram = new Lorvelio.CMDATAPI.DataAPI.CProgram();
                    lorvelioMillSpecs = new Lorvelio.CMDATAPI.DataAPI.CSpec();

                    machineName = lorvelioMillSpecs.GetMachineName();
                    serialNumber = lorvelioMillSpecs.GetMachineSerialNumber();

                    defaultProgramPath = lorvelioMillProgram.GetDefaultProgramPath();
                    return true;
                }
                catch (Exception)
                {
                    appMode = AppMode.PCmode;
                }
            }

            return true;
        }
        #endregion

        #region Methods

        // Function clears the chart.
        private void EmptyChartControl(Chart chart)
        {
            // Clears the series, resets both axes to fixed ranges (X 0 to 6000, Y 0 to 4000) and
            // adds one zero-valued placeholder point tagged "Empty Chart" so the area still draws.
            if (chart.Series[0].Points.Count > 0)
            {
                chart.Series[0].Points.Clear();
            }

            chart.ChartAreas[0].AxisY.Maximum = 4000.0;
            chart.ChartAreas[0].AxisY.Minimum = 0.0;
            chart.ChartAreas[0].AxisX.Maximum = 6000.0;
            chart.ChartAreas[0].AxisX.Minimum = 0.0;

            chart.ChartAreas[0].AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount;
            chart.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;

            chart.Series[0].Points.Add(new double[2]);
            chart.Series[0].Tag = "Empty Chart";
        }

        // Function adds a data point to the chart using x and y.
        private void AddDataPointToChart(Chart chart, double x, double y)
        {
            // Update makes the chart redraw as soon as each point is added, so a live curve shows
            // it one point at a time.
            chart.Series[0].Points.Add(new DataPoint(x, y));
            chart.Update();
        }

        // Function adds a data point to the chart using a DataPoint.
        private void AddDataPointToChart(Chart chart, DataPoint point)
        {
            chart.Series[0].Points.Add(point);
            chart.Update();
        }

        // Function sends command to the dynamometer.
        private void SensorCommand(String command)
        {
            try
            {
                // Clearing the reply box and both serial buffers first means whatever arrives next
                // is the reply to this command, not leftovers from an earlier one.
                replyTextBox.Text = string.Empty;
                serialPort.DiscardOutBuffer();
                serialPort.DiscardInBuffer();
                // WriteLine appends the port's NewLine string as the command terminator.
                serialPort.WriteLine(command);
            }
            catch
            {
                LogLineFromThread(rm.GetString("Error4"));
            }
        }

        private void SensorCommandFromThread(String command)
        {
            // Invoke runs the body on the UI thread and blocks the worker until it finishes,
            // because the reply box and port are used by the UI.
            Invoke((System.Windows.Forms.MethodInvoker)(() =>
            {
                try
                {
                    replyTextBox.Text = string.Empty;
                    serialPort.DiscardOutBuffer();
                    serialPort.DiscardInBuffer();
                    serialPort.WriteLine(command);
                }
                catch
                {
                    LogLineFromThread(rm.GetString("Error4"));
                }
            }));
        }

        // Function formats a date code as month name and year.
        private String FormatDate(String dateCode)
        {
            // Characters 0 to 2 are added to 2000 as the year, and the rest is parsed as a month
            // number; for example "0235" gives year 2023 and month 5. A non-numeric code throws.
            int year = 2000 + Convert.ToInt32(dateCode.Substring(0, 3));
            return DateTimeFormatInfo.CurrentInfo.GetMonthName(Convert.ToInt32(dateCode.Substring(3))) + ' ' + year.ToString();
        }

        // Function displays a messasge in the message box.
        private void LogLine(String text)
        {
            // Remove the oldest lines.
            if (messageListBox.Items.Count > 100)
            {
                // Once the list holds over 100 entries, the 91 oldest are dropped (i from 0 to
                // 90); 101 items shrink to 10 before the new line is added.
                for (int i = 0; i <= 90; i++)
                {
                    messageListBox.Items.RemoveAt(0);
                }
            }

            // Only a repeat of the previous line that contains "settings" is skipped, so repeated
            // settings messages don't flood the list while other repeats still show.
            if (text != prevLogLine || !text.Contains("settings"))
            {
                String line = "> " + text;

                messageListBox.Items.Add(line);
                // Selecting and then deselecting the last item scrolls the list to it without
                // leaving a selection.
                messageListBox.SetSelected(messageListBox.Items.Count - 1, true);
                messageListBox.SetSelected(messageListBox.Items.Count - 1, false);

                if (settings.WriteLogFile)
                {
                    // The log file is opened in append mode for each line, so every entry is
                    // written to disk at once.
                    using (StreamWriter streamWriter = new StreamWriter(logFileName, true))
                    {
                        streamWriter.WriteLine("[" + DateTime.Now + "] " + text);
                    }
                }

                prevLogLine = text;
            }
        }

        // Function displays a messasge in the message box from thread.
        private bool LogLineFromThread(String text)
        {
            try
            {
                // Same body as LogLine, run through Invoke so a worker thread can log; it returns
                // false when Invoke throws, for example once the form's handle is gone.
                Invoke((System.Windows.Forms.MethodInvoker)(() =>
                {
                    // Remove the oldest lines.
                    if (messageListBox.Items.Count > 100)
                    {
                        for (int i = 0; i <= 90; i++)
                        {
                            messageListBox.Items.RemoveAt(0);
                        }
                    }

                    if (text != prevLogLine || !text.Contains("settings"))
                    {
                        String line = "> " + text;

                        messageListBox.Items.Add(line);
                        messageListBox.SetSelected(messageListBox.Items.Count - 1, true);
                        messageListBox.SetSelected(messageListBox.Items.Count - 1, false);

                        if (settings.WriteLogFile)
                        {
                            using (StreamWriter streamWriter = new StreamWriter(logFileName, true))
                            {
                                streamWriter.WriteLine("[" + DateTime.Now + "] " + text);
                            }
                        }

                        prevLogLine = text;
                    }
                }));
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        // Functions changes the speed limit (G50) in the program.
        private bool SetG50(String newSpeed)
        {
            // Rewrites the program so that no G50 speed cap exceeds newSpeed. The original is kept
            // as a .BCK file, and a .PRV copy is used as the read source and as the restore point
            // if the rewrite fails; on success the program is queued again for execution.
            FileStream previousStream = null;
            FileStream programStream = null;
            StreamReader streamReader = null;
            StreamWriter streamWriter = null;
            string line = string.Empty;
            string programFile = string.Empty;
            string backupFile = string.Empty;
            string previousFile = string.Empty;

            if (appMode == AppMode.OSPmode)
            {
                // Sets CNC subsystem.
                if (!SetCNCSubSystem())
                {
                    LogLineFromThread(rm.GetString("String6"));
                    return false;
                }

                // GetCurrentProgram returns an empty string when the API call fails, which the
                // switch below reports as no program.
                programFile = GetCurrentProgram();
            }
            else
            {
                // In PC mode the file comes from the G50ProgramFile app setting, with a built-in
                // path when the key is missing.
                programFile = ConfigurationManager.AppSettings["G50ProgramFile"] ?? @"C:\Users\testuser\Desktop\TURNING.MIN";
            }

            switch (programFile)
            {
                case "":
                    LogLineFromThread(rm.GetString("String10"));
                    return false;
                default:
                    if (appMode == AppMode.OSPmode)
                    {
                        // Builds NCSS file path.
                        programFile = System.IO.Path.Combine(defaultProgramPath, GetCurrentProgram());

                        // Stops program execution.
                        if (!CancelProgramInExecution())
                        {
                            LogLineFromThread(rm.GetString("String24"));
                            return false;
                        }
                    }
                    break;
            }

            try
            {
                backupFile = System.IO.Path.ChangeExtension(programFile, "BCK");
                previousFile = System.IO.Path.ChangeExtension(programFile, "PRV");

                // Leftover .BCK and .PRV files from an earlier run are deleted first, because
                // File.Copy without overwrite would throw on them.
                if (System.IO.File.Exists(backupFile))
                {
                    System.IO.File.Delete(backupFile);
                }
                if (System.IO.File.Exists(previousFile))
                {
                    System.IO.File.Delete(previousFile);
                }

                System.IO.File.Copy(programFile, backupFile);
                System.IO.File.Copy(programFile, previousFile);
                // The original is deleted before it is recreated, so between here and the end of
                // the loop the program exists only as the .BCK and .PRV copies.
                System.IO.File.Delete(programFile);
                previousStream = new FileStream(previousFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
                streamReader = new StreamReader(previousStream);
                programStream = new FileStream(programFile, FileMode.Create, FileAccess.Write, FileShare.ReadWrite);
                streamWriter = new StreamWriter(programStream);
                bool useLeftSpindle = false;
                bool useRightSpindle = false;
                bool writeLine = true;

                // Only on lathes with two spindles does the rewrite depend on which spindle is
                // chosen; everywhere else every G50 line outside parentheses is eligible.
                if (Machine == MachineType.lathe1T2SP || Machine == MachineType.lathe2T2SP || Machine == MachineType.lathe3T2SP)
                {
                    if (useValuesLeftMainRadioButton.Checked)
                    {
                        useRightSpindle = true;
                    }
                    else
                    {
                        useLeftSpindle = true;
                    }
                }

                // writeLine starts true, so lines before any G140/G141 marker are always eligible.
                // With useValuesLeftMainRadioButton checked, G140 turns changes on and G141 turns
                // them off; otherwise it is the reverse. Ineligible sections are copied unchanged.
                while ((line = streamReader.ReadLine()) != null)
                {
                    if (useLeftSpindle && line.ToUpper().Contains("G141"))
                    {
                        writeLine = true;
                    }
                    else if (useLeftSpindle && line.ToUpper().Contains("G140"))
                    {
                        writeLine = false;
                    }

                    if (useRightSpindle && line.ToUpper().Contains("G140"))
                    {
                        writeLine = true;
                    }
                    else if (useRightSpindle && line.ToUpper().Contains("G141"))
                    {
                        writeLine = false;
                    }

                    // Lines containing "(" are comments or already rewritten, so they are never
                    // changed again.
                    if (line.ToUpper().Contains("G50") && !line.ToUpper().Contains("(") && writeLine)
                    {
                        // The digits after the first 'S' are parsed as the current cap. For
                        // example, with newSpeed "2500", "G50 S3000" becomes "( WAS G50 S3000 )"
                        // followed by "G50 S2500", while "G50 S2000" is kept. Any text after the
                        // number makes the parse throw, which sends control to the restore path.
                        if ((Convert.ToInt32(line.Substring(line.IndexOf('S') + 1)) > Convert.ToInt32(newSpeed)))
                        {
                            streamWriter.WriteLine("( WAS " + line + " )");
                            streamWriter.WriteLine("G50 S" + newSpeed);
                        }
                        else
                        {
                            streamWriter.WriteLine(line);
                        }
                    }
                    else
                    {
                        streamWriter.WriteLine(line);
                    }
                }

                streamWriter.Flush();
                streamWriter.Close();
                streamReader.Close();
                previousStream.Close();
                programStream.Close();
                // On success only the .PRV copy is removed; the .BCK file stays as a backup of the
                // unmodified program.
                System.IO.File.Delete(previousFile);
            }
            catch
            {
                // Writer and stream are closed before the restore so the half-written program file
                // is no longer held open when it is overwritten.
                try { if (streamWriter != null) streamWriter.Close(); } catch { }
                try { if (programStream != null) programStream.Close(); } catch { }
                if (streamReader != null) streamReader.Close();
                if (previousStream != null) previousStream.Close();

                // The original program is put back from the PRV copy.
                try
                {
                    if (previousFile != string.Empty && System.IO.File.Exists(previousFile))
                    {
                        // Overwrites any partial output with the untouched .PRV copy, which puts
                        // the program back to its state before the call.
                        System.IO.File.Copy(previousFile, programFile, true);
                        System.IO.File.Delete(previousFile);
                    }
                }
                catch { }

                LogLineFromThread(rm.GetString("String25"));
                return false;
            }

            // Loads NCSS file into the queue and starts execution.
            if (!SetProgramForExecution(programFile))
            {
                LogLineFromThread(rm.GetString("String26"));
                return false;
            }
            return true;
        }

        // CNC Cancel Program.
        private bool CancelProgramInExecution()
        {
            try
            {
                // Returns false instead of throwing, so SetG50 can log the failure and stop before
                // touching any file.
                lorvelioCommandLatheProgram.CancelMainProgram();
                return true;
            }
            catch
            {
                return false;
            }
        }

        private string GetCurrentProgram()
        {
            try
            {
                // Returns only the file name; callers combine it with defaultProgramPath to get
                // the full path.
                return lorvelioLatheProgram.GetActiveProgramFileName();
            }
            catch
            {
                return string.Empty;
            }
        }

        // Output Excel File.
        private void OutputExcelFile()
        {
            // Check the Excel File for previous test.
            string[] files = Directory.GetFiles(settings.ExcelFilePath, "*.xls*");

            if (files.Length == 0)
            {
                // When the folder has no .xls* files at all, number 1 is written and no success or
                // failure is logged.
                CreateExcelFile(settings.ExcelFilePath, settings.ExcelFileName, 1);
                return;
            }

            int lastNumber = 0;

            foreach (string path in files)
            {
                if (Path.GetFileNameWithoutExtension(path).StartsWith(settings.ExcelFileName + "-", StringComparison.Ordinal))
                {
                    int number = 0;

                    // Files whose suffix after the dash is not an integer are ignored for
                    // numbering.
                    if (int.TryParse(Path.GetFileNameWithoutExtension(path).Substring(settings.ExcelFileName.Length + 1), out number) &&
                        number > lastNumber)
                    {
                        lastNumber = number;
                    }
                }
            }

            if (CreateExcelFile(this.settings.ExcelFilePath, this.settings.ExcelFileName, lastNumber + 1))
            {
                LogLineFromThread(rm.GetString("String45"));
                LogLineFromThread("File: " + this.settings.ExcelFileName + ".xlsx");
                LogLineFromThread("Path: " + this.settings.ExcelFilePath);
            }
            else
            {
                LogLineFromThread(rm.GetString("Error3"));
            }
        }


        /// <summary>
        /// Builds an automatic test program that steps the chosen spindle from the minimum to the
        /// maximum RPM, with a dwell at each step, and writes it to forceTestFileName. The first
        /// and last lines depend on turret and spindle count, and gear codes are emitted only where
        /// needed. Returns false and logs if the file can't be written.
        /// </summary>
        private bool CreateGcodeFile(string forceTestFileName)
        {
            List<string> list = new List<string>();
            bool gearPerSpeed = true;
            string gear = string.Empty;

            // Machines with two or three turrets start with G13, and two-spindle lathes then add a
            // G140 or G141 marker for the chosen spindle.
            if (Machine == MachineType.lathe2T1SP || Machine == MachineType.lathe2T2SP || Machine == MachineType.lathe3T2SP)
            {
                list.Add("G13");
            }

            if (Machine == MachineType.lathe1T2SP || Machine == MachineType.lathe2T2SP || Machine == MachineType.lathe3T2SP)
            {
                if (this.leftSpindleRadioButton.Checked)
                    list.Add("G140");
                else
                {
                    list.Add("G141");
                    list.Add("P9999");
                    list.Add("G141");
                }
            }

            // The test parameters are written as comment lines, and the G50 cap is set to the
            // test's maximum RPM.
            list.Add("( MAX RPM: " + settings.AutomaticTestMaxRPM.ToString() + " )");
            list.Add("( MIN RPM: " + settings.AutomaticTestMinRPM.ToString() + " )");
            list.Add("( STEP: " + settings.AutomaticTestStepsRPM.ToString() + " )");
            list.Add("G50 S" + settings.AutomaticTestMaxRPM.ToString());
            int startRpm = settings.AutomaticTestMinRPM;

            // If one fixed gear range covers the whole test, from the minimum to the maximum, that
            // gear is emitted once and gearPerSpeed becomes false, so no gear changes happen inside
            // the loop. A spindle with a single gear gets no M4x at all. Otherwise gearPerSpeed stays
            // true, and the gear is chosen for each speed with GetGear.
            if (leftSpindleRadioButton.Checked && settings.LeftGearNum != 1)
            {
                // A gear count below 3 tries gear ranges 1 and 2, a count of 3 tries only range 3,
                // and a count of 4 tries only range 4; if no range holds the whole test,
                // gearPerSpeed stays true.
                if (settings.LeftGearNum < 3)
                {
                    if (startRpm >= settings.Gear1leftMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear1leftMaxRPM)
                    {
                        list.Add("M41");
                        gearPerSpeed = false;
                    }
                    else if (startRpm >= settings.Gear2leftMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear2leftMaxRPM)
                    {
                        list.Add("M42");
                        gearPerSpeed = false;
                    }
                }
                else if (settings.LeftGearNum < 4)
                {
                    if (startRpm >= settings.Gear3leftMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear3leftMaxRPM)
                    {
                        list.Add("M43");
                        gearPerSpeed = false;
                    }
                }
                else if (settings.LeftGearNum == 4 && startRpm >= settings.Gear4leftMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear4leftMaxRPM)
                {
                    list.Add("M44");
                    gearPerSpeed = false;
                }
            }
            else if (!leftSpindleRadioButton.Checked && settings.RightGearNum != 1)
            {
                if (settings.RightGearNum < 3)
                {
                    if (startRpm >= settings.Gear1rightMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear1rightMaxRPM)
                    {
                        list.Add("M41");
                        gearPerSpeed = false;
                    }
                    else if (startRpm >= settings.Gear2rightMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear2rightMaxRPM)
                    {
                        list.Add("M42");
                        gearPerSpeed = false;
                    }
                }
                else if (settings.RightGearNum < 4)
                {
                    if (startRpm >= settings.Gear3rightMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear3rightMaxRPM)
                    {
                        list.Add("M43");
                        gearPerSpeed = false;
                    }
                }
                else if (settings.RightGearNum == 4 && startRpm >= settings.Gear4rightMinRPM && settings.AutomaticTestMaxRPM <= settings.Gear4rightMaxRPM)
                {
                    list.Add("M44");
                    gearPerSpeed = false;
                }
            }
            else if (
                leftSpindleRadioButton.Checked && settings.LeftGearNum == 1
                ||
                !leftSpindleRadioButton.Checked && settings.RightGearNum == 1
                )
            {
                gearPerSpeed = false;
            }

            if (gearPerSpeed)
            {
                if (leftSpindleRadioButton.Checked)
                {
                    list.Add(gear = GetGear(startRpm, "left"));
                }
                else
                {
                    list.Add(gear = GetGear(startRpm, "right"));
                }
            }

            // The first speed starts the spindle with M03 at the minimum RPM, followed by a dwell
            // of AutomaticTestDwellRPM written with a ".0" suffix.
            list.Add("G97 S" + startRpm.ToString() + " M03");
            list.Add("G04 F" + settings.AutomaticTestDwellRPM.ToString() + ".0");
            // The step count is rounded up so the maximum is always reached. For example, min 500,
            // max 2000 and step 400 give ceil(1500/400) = 4 steps: 900, 1300, 1700 and 2100, which
            // is clamped to 2000.
            int steps = (int)Math.Ceiling((settings.AutomaticTestMaxRPM - settings.AutomaticTestMinRPM) / (double)settings.AutomaticTestStepsRPM);

            for (int i = 1; i <= steps; i++)
            {
                int rpm = startRpm + settings.AutomaticTestStepsRPM * i;
                
                if (rpm > settings.AutomaticTestMaxRPM)
                {
                    rpm = settings.AutomaticTestMaxRPM;
                }
                
                string spindle = "right";

                if (gearPerSpeed)
                {
                    if (leftSpindleRadioButton.Checked)
                    {
                        spindle = "left";
                    }
                    
                    // When a speed falls into a different gear range, the spindle is stopped with
                    // M05 before the new gear code, and each speed is then restarted with M03.
                    if (GetGear(rpm, spindle) != gear)
                    {
                        list.Add("M05");
                        list.Add(gear = GetGear(rpm, spindle));
                    }
                    
                    list.Add("S" + rpm.ToString() + " M03");
                }
                else
                {
                    // With a fixed gear only the new S word is emitted, since the spindle keeps
                    // turning.
                    list.Add("S" + rpm.ToString());
                }
                
                list.Add("G04 F" + settings.AutomaticTestDwellRPM.ToString() + ".0");
            }
            
            list.Add("M05");

            // These trailing P9999/G14/G140/G313 lines finish the turret and spindle sequence
            // opened at the top. Their content depends on the machine kind and the chosen spindle,
            // and M02 always ends the program.
            if (Machine == MachineType.lathe2T1SP || Machine == MachineType.lathe2T2SP || Machine == MachineType.lathe3T2SP)
            {
                if (leftSpindleRadioButton.Checked)
                {
                    list.Add("P9999");
                    list.Add("G14");
                    list.Add("P9999");
                }
                else
                {
                    list.Add("P9999");
                }
            }

            if (Machine == MachineType.lathe3T2SP)
            {
                if (leftSpindleRadioButton.Checked)
                {
                    list.Add("P9999");
                    list.Add("G14");
                    list.Add("G140");
                    list.Add("P9999");
                }
                else
                {
                    list.Add("P9999");
                }
                
                list.Add("G313");
                list.Add("G140");
                list.Add("P9999");
            }
            
            list.Add("M02");
            
            try
            {
                using (StreamWriter streamWriter = new StreamWriter(forceTestFileName, false))
                {
                    // Lines are written with an explicit "\n" through Write, so the NewLine
                    // setting does not affect the output.
                    streamWriter.NewLine = "\r\n";
                    
                    foreach (string value in list)
                    {
                        streamWriter.Write(value);
                        streamWriter.Write("\n");
                    }
                }
            }
            catch (Exception)
            {
                LogLineFromThread(rm.GetString("String36"));
                return false;
            }
            
            return true;
        }


        /// <summary>
        /// Returns the first gear code, in order M41 to M44, whose inclusive RPM range for that
        /// spindle holds rpm, so overlapping ranges resolve to the lower gear. Returns an empty
        /// string for an unknown spindle name or an uncovered speed.
        /// </summary>
        private string GetGear(int rpm, string spindle)
        {
            if (spindle == "left")
            {
                if (rpm >= settings.Gear1leftMinRPM && rpm <= settings.Gear1leftMaxRPM)
                    return "M41";
                else if (rpm >= settings.Gear2leftMinRPM && rpm <= settings.Gear2leftMaxRPM)
                    return "M42";
                else if (rpm >= settings.Gear3leftMinRPM && rpm <= settings.Gear3leftMaxRPM)
                    return "M43";
                else if (rpm >= settings.Gear4leftMinRPM && rpm <= settings.Gear4leftMaxRPM)
                    return "M44";
            }
            else if (spindle == "right")
            {
                if (rpm >= settings.Gear1rightMinRPM && rpm <= settings.Gear1rightMaxRPM)
                    return "M41";
                else if (rpm >= settings.Gear2rightMinRPM && rpm <= settings.Gear2rightMaxRPM)
                    return "M42";
                else if (rpm >= settings.Gear3rightMinRPM && rpm <= settings.Gear3rightMaxRPM)
                    return "M43";
                else if (rpm >= settings.Gear4rightMinRPM && rpm <= settings.Gear4rightMaxRPM)
                    return "M44";
            }

            return string.Empty;
        }
        #endregion

        #region Functions

        // Input - digits
        private void InputInteger(Object sender, KeyPressEventArgs e)
        {
            TextBox tb = sender as TextBox;

            // Any selection, even a partial one, clears the whole box before the key is judged.
            if (tb.SelectionLength > 0)
            {
                tb.Text = string.Empty;
            }

            // Only digits and backspace (0x08) get through; every other key is swallowed by
            // setting Handled.
            if (Char.IsDigit(e.KeyChar))
            {
                e.Handled = false;
            }
            else if (e.KeyChar == 0x08)
            {
                e.Handled = false;
            }
            else
            {
                e.Handled = true;
            }
        }

        // Input - digits with RPM limit
        private void InputIntegerWithLimit(object sender, KeyPressEventArgs e, string limit)
        {
            // Digit keys are inserted by this code and then always marked handled, so the box's
            // own insertion never runs. A digit is refused when the result would exceed limit; for
            // example, with limit "4000" and text "400", typing "1" gives 4001 and is rejected.
            TextBox textBox = sender as TextBox;
            bool replaced = false;
            int selectionIndex = 0;
            string previousText = textBox.Text;

            if (char.IsDigit(e.KeyChar))
            {
                if (textBox.SelectedText.Length > 0)
                {
                    if (textBox.SelectedText.Length == textBox.Text.Length)
                    {
                        textBox.Text = string.Empty;
                    }
                    else
                    {
                        // The selection is located by searching for its text from the end, and
                        // that spot becomes the insertion point for the new digit.
                        selectionIndex = textBox.Text.LastIndexOf(textBox.SelectedText, StringComparison.Ordinal);
                        textBox.Text = textBox.Text.Remove(selectionIndex, textBox.SelectedText.Length);
                        replaced = true;
                    }

                    textBox.SelectionLength = 0;
                }

                string newText = string.Empty;

                if (!replaced)
                {
                    newText = textBox.Text + e.KeyChar.ToString();
                }
                else
                {
                    newText = textBox.Text.Insert(selectionIndex, e.KeyChar.ToString());
                }

                if (Convert.ToInt32(newText) > Convert.ToInt32(limit))
                {
                    if (replaced)
                    {
                        // A rejected key in replace mode restores the text from before the
                        // selection was removed, so a refused digit leaves the box unchanged.
                        textBox.Text = previousText;
                        textBox.SelectionStart = selectionIndex + 1;
                        textBox.SelectionLength = 0;
                    }

                    e.Handled = true;
                }
                else
                {
                    textBox.Text = newText;

                    if (replaced)
                    {
                        textBox.SelectionStart = selectionIndex + 1;
                        textBox.SelectionLength = 0;
                    }
                    else
                    {
                        textBox.SelectionStart = textBox.Text.Length;
                        textBox.SelectionLength = 0;
                    }

                    e.Handled = true;
                }
            }
            else if (e.KeyChar == 8)
            {
                e.Handled = false;
            }
            else
            {
                e.Handled = true;
            }
        }

        // Input - decimal numbers with precision
        private void InputDecimalNumberWithPrecision(object sender, KeyPressEventArgs e, int precision)
        {
            TextBox textBox = sender as TextBox;
            string keyText = e.KeyChar.ToString();
            bool replaced = false;
            // Uses the form's number format separator, so the accepted decimal mark follows that
            // format rather than a fixed '.'.
            string numberDecimalSeparator = numberFormatInfo.NumberDecimalSeparator;

            if (textBox.SelectedText.Length > 0)
            {
                if (textBox.SelectedText.Length == textBox.Text.Length)
                {
                    textBox.Text = string.Empty;
                }
                else
                {
                    int selectionIndex = textBox.Text.LastIndexOf(textBox.SelectedText, StringComparison.Ordinal);
                    textBox.Text = textBox.Text.Remove(selectionIndex, textBox.SelectedText.Length);
                    replaced = true;
                }
            }

            if (char.IsDigit(e.KeyChar))
            {
                if (textBox.Text.Contains(numberDecimalSeparator))
                {
                    // Digits after the separator are limited to precision. With precision 2, "1.2"
                    // gives 3 - 1 = 2, which is not over 2, so the key is accepted; "1.25" gives 4
                    // - 1 = 3, so a further digit is refused.
                    if (textBox.Text.Length - textBox.Text.IndexOf(numberDecimalSeparator, StringComparison.Ordinal) > precision)
                    {
                        e.Handled = true;
                    }
                }
                else
                {
                    e.Handled = false;
                }
            }
            else if (e.KeyChar == ' ' || e.KeyChar == 8)
            {
                e.Handled = false;
            }
            else if (keyText.Equals(numberDecimalSeparator))
            {
                // A second separator is refused.
                e.Handled = textBox.Text.Contains(numberDecimalSeparator);
            }
            else
            {
                e.Handled = true;
            }

            // After a partial selection was removed, an accepted key is appended to the end of the
            // remaining text by hand, and the event is marked handled so it is not inserted twice.
            if (replaced)
            {
                if (!e.Handled)
                {
                    textBox.Text += e.KeyChar.ToString();
                }
                e.Handled = true;
            }
        }
        #endregion

        #region Chart
        /// <summary>
        /// Moves both cursors and the callout anchor to the data point. The label shows the force
        /// rounded to unitPrecision and the RPM truncated with Floor; for example, (1234.7, 56.789)
        /// with precision 1 reads "56.8&lt;unit&gt; at 1234 RPM".
        /// </summary>
        private void ForceRpmChartShowCallout(double x, double y)
        {
            forceRpmChartControl.ChartAreas[0].CursorX.Position = x;
            forceRpmChartControl.ChartAreas[0].CursorY.Position = y;
            forceRpmChartControl.Annotations["calloutAnnotation"].AxisX = forceRpmChartControl.ChartAreas[0].AxisX;
            forceRpmChartControl.Annotations["calloutAnnotation"].AxisY = forceRpmChartControl.ChartAreas[0].AxisY;
            forceRpmChartControl.Annotations["calloutAnnotation"].AnchorX = x;
            forceRpmChartControl.Annotations["calloutAnnotation"].AnchorY = y;
            x = Math.Floor(x);
            y = Math.Round(y, unitPrecision);
            forceRpmCallout.Text = y.ToString() + unitLabel.Text + ' ' + rm.GetString("at") + ' ' + x.ToString() + " RPM";
            forceRpmCallout.Visible = true;
        }

        private void ForceTimeChartShowCallout(double x, double y)
        {
            forceTimeChartControl.ChartAreas[0].CursorX.Position = x;
            forceTimeChartControl.ChartAreas[0].CursorY.Position = y;
            forceTimeChartControl.Annotations["forceTimeCallout"].AxisX = forceTimeChartControl.ChartAreas[0].AxisX;
            forceTimeChartControl.Annotations["forceTimeCallout"].AxisY = forceTimeChartControl.ChartAreas[0].AxisY;
            forceTimeChartControl.Annotations["forceTimeCallout"].AnchorX = x;
            forceTimeChartControl.Annotations["forceTimeCallout"].AnchorY = y;
            // Unlike the force/RPM callout, the text comes from the stored SelectedForce and
            // SelectedRPM, not from x and y; x and y only place the cursor and anchor.
            forceTimeCallout.Text = settings.SelectedForce.ToString() + unitLabel.Text + ' ' + rm.GetString("at") + ' ' + settings.SelectedRPM.ToString() + " RPM";
            forceTimeCallout.Visible = true;
        }

        private void RpmTimeChartShowCallout(double x, double y)
        {
            rpmTimeChartControl.ChartAreas[0].CursorX.Position = x;
            rpmTimeChartControl.ChartAreas[0].CursorY.Position = y;
            rpmTimeChartControl.Annotations["rpmTimeCallout"].AxisX = rpmTimeChartControl.ChartAreas[0].AxisX;
            rpmTimeChartControl.Annotations["rpmTimeCallout"].AxisY = rpmTimeChartControl.ChartAreas[0].AxisY;
            rpmTimeChartControl.Annotations["rpmTimeCallout"].AnchorX = x;
            rpmTimeChartControl.Annotations["rpmTimeCallout"].AnchorY = y;
            rpmTimeCallout.Text = settings.SelectedForce.ToString() + unitLabel.Text + ' ' + rm.GetString("at") + ' ' + settings.SelectedRPM.ToString() + " RPM";
            rpmTimeCallout.Visible = true;
        }
        #endregion

        #region Excel Methods
        /// <summary>
        /// The combined path is discarded; the method returns false only when Path.Combine throws
        /// for the two strings.
        /// </summary>
        private bool CheckFileNameValidity(String fileName, String extension)
        {
            try
            {
                System.IO.Path.Combine(fileName, extension);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        private bool CheckFilePathValidity(String filePath)
        {
            // Fails only on characters in Path.GetInvalidPathChars; it does not check that the
            // folder exists.
            if (filePath.IndexOfAny(System.IO.Path.GetInvalidPathChars()) >= 0)
            {
                return false;
            }
            
            return true;
        }

        /// <summary>
        /// Writes the force vs RPM curve to "fileName-number.xlsx" in filePath: a sheet with the points and a
        /// line chart of them.
        /// </summary>
        private bool CreateExcelFile(string filePath, string fileName, int number)
        {
            try
            {
                // Each run writes a new numbered file; the package is saved only after the sheet
                // and chart are built, so a failure midway leaves no file behind.
                using (ExcelPackage package = new ExcelPackage(new FileInfo(Path.Combine(filePath, fileName + "-" + number + ".xlsx"))))
                {
                    ExcelWorksheet sheet = package.Workbook.Worksheets.Add(fileName);
                    sheet.Cells[1, 1].Value = "RPM";
                    sheet.Cells[1, 2].Value = forceRpmChartControl.ChartAreas[0].AxisY.Title;
                    // Row 1 holds the headers, and each chart point then fills one row from row 2,
                    // with RPM in column 1 and the chart's Y axis title as column 2's header.
                    int row = 1;
                    foreach (DataPoint point in forceRpmChartControl.Series[0].Points)
                    {
                        row++;
                        sheet.Cells[row, 1].Value = point.XValue;
                        sheet.Cells[row, 2].Value = point.YValues[0];
                    }

                    ExcelChart chart = sheet.Drawings.AddChart("GripForce", eChartType.XYScatterLines);
                    // The Y range is column 2 and the X range is column 1, from row 2 to the last
                    // row written, so the scatter chart plots force against RPM.
                    chart.Series.Add(sheet.Cells[2, 2, row, 2], sheet.Cells[2, 1, row, 1]);
                    // EPPlus positions are zero-based, so the chart starts at row 1, column 3,
                    // beside the two data columns.
                    chart.SetPosition(1, 0, 3, 0);
                    package.Save();
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        #endregion

        #region Graph Methods
        private void ForceRpmChartTurnOffCallout()
        {
            forceRpmCallout.Visible = false;
            // Setting a cursor position to NaN hides the cursor lines along with the callout.
            forceRpmChartControl.ChartAreas[0].CursorX.Position = double.NaN;
            forceRpmChartControl.ChartAreas[0].CursorY.Position = double.NaN;
        }

        private void ForceRpmTimeChartTurnOffCallout()
        {
            // The force/time and RPM/time callouts are shown together, so both are hidden
            // together.
            forceTimeCallout.Visible = false;
            forceTimeChartControl.ChartAreas[0].CursorX.Position = double.NaN;
            forceTimeChartControl.ChartAreas[0].CursorY.Position = double.NaN;

            rpmTimeCallout.Visible = false;
            rpmTimeChartControl.ChartAreas[0].CursorX.Position = double.NaN;
            rpmTimeChartControl.ChartAreas[0].CursorY.Position = double.NaN;
        }
        #endregion
    }
    #endregion
}
