/*
 * Runs the real MainForm in the test process and reaches its private fields, properties and
 * handlers by reflection through Get, Set, Call, Click and Press. Pump runs the message loop until
 * a condition holds, which lets background link and test work finish. The form keeps its settings
 * in LanleRioSettings.xml in the binary folder, which each test deletes first. Connect writes that
 * file with the sensor process's port and the temp work folder, opens the form and switches the
 * link on. Tests that write programs or CSV files change the process's current directory to work
 * and restore it in finally.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using LanleRio;
using OfficeOpenXml;
using TestSupport;
using Xunit;

namespace LanleRio.Tests
{
    /// <summary>
    /// Each test opens the main window under Xvfb and drives it through its own handlers and methods. The
    /// lathe API finds its dependency file and control type, so it stops at the licence refusal. The sensor is
    /// stubs/GripSensor's stand-in on a pseudo-terminal, which the test host opens with its modem-line library.
    /// </summary>
    public class MainFormTests : IDisposable
    {
        private const BindingFlags Flags = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
        private static readonly string BinFolder = AppDomain.CurrentDomain.BaseDirectory;
        private static readonly string SettingsFile = Path.Combine(BinFolder, "LanleRioSettings.xml");
        private readonly string work = Path.Combine(Path.GetTempPath(), "lanlerio-" + Guid.NewGuid().ToString("N"));
        private MainForm form;
        private GripSensorProcess sensor;

        static MainFormTests()
        {
            // The static constructor runs once, before the first test instance, so the seeded
            // DataAPI file is in place before any MainForm is built.
            LorvelioDrives.Seed("Shareddll/LDATAPI.dll", "8", LorvelioDrives.OacKey);
        }

        public MainFormTests()
        {
            Directory.CreateDirectory(work);
            // Without the settings file every Open starts as a first run, unless the test writes
            // its own file as Connect does.
            File.Delete(SettingsFile);
        }

        public void Dispose()
        {
            // form and sensor stay null in tests that never open the window or start a sensor,
            // hence the null-conditional calls.
            form?.Close();
            form?.Dispose();
            sensor?.Dispose();
            Directory.Delete(work, true);
        }

        private MainForm Open()
        {
            form = new MainForm();
            form.Show();
            // The condition is never true, so this just runs the message loop for 200 ms while the
            // form finishes its start-up handlers.
            Pump(() => false, 200);
            return form;
        }

        /// <summary>
        /// Runs DoEvents every 20 ms until the condition holds or the time runs out (20 s by
        /// default). It returns a last check of the condition, so a state reached on the final pass
        /// still counts.
        /// </summary>
        private static bool Pump(Func<bool> until, int milliseconds = 20000)
        {
            var watch = Stopwatch.StartNew();
            while (!until() && watch.ElapsedMilliseconds < milliseconds)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }

            return until();
        }

        /// <summary>
        /// Selects the method by name and argument count, and Single throws unless exactly one
        /// matches. The arguments go through Invoke unconverted, so their types must match the
        /// parameters, e.g. 1000.0 rather than 1000 for a double.
        /// </summary>
        private object Call(string name, params object[] args) =>
            typeof(MainForm).GetMethods(Flags).Single(m => m.Name == name && m.GetParameters().Length == args.Length).Invoke(form, args);

        /// <summary>
        /// Calls an event handler by name with the form as sender, the way the designer wiring
        /// would.
        /// </summary>
        private void Click(string handler) => Call(handler, form, EventArgs.Empty);

        /// <summary>A click on the control as a mouse click makes it (a check box toggles first while AutoCheck is on).</summary>
        private void Press(string control) =>
            typeof(Control).GetMethod("OnClick", Flags).Invoke(Get<Control>(control), new object[] { EventArgs.Empty });

        /// <summary>
        /// Starts the sensor with the given force/RPM pairs and opens the window with the settings an earlier
        /// session left (the sensor's port, the Excel and log folders), then switches the link on.
        /// </summary>
        private void Connect(string data)
        {
            sensor = new GripSensorProcess(data);
            // The file must exist before Open, because the form loads its settings while it
            // starts.
            File.WriteAllText(SettingsFile, $"<Settings><COMportName>{sensor.PortName}</COMportName><ExcelFilePath>{work}</ExcelFilePath><LogFilePath>{work}</LogFilePath></Settings>");
            Open();
            Press("linkOnOffCheckBox");
            // LinkAction is read through Get and compared by its enum name, so the test needs no
            // access to the enum type.
            Assert.True(Pump(() => Get<object>("LinkAction").ToString() == "connected"));
        }

        private T Get<T>(string name)
        {
            FieldInfo field = typeof(MainForm).GetField(name, Flags);
            // Fields are tried first, then properties, so one helper reads both controls and state
            // such as LinkAction.
            return (T)(field != null ? field.GetValue(form) : typeof(MainForm).GetProperty(name, Flags).GetValue(form));
        }

        private void Set(string name, object value) => typeof(MainForm).GetField(name, Flags).SetValue(form, value);

        private SettingsManager Settings => Get<SettingsManager>("settings");

        /// <summary>
        /// All list box lines are joined with newlines, so Contains finds a message wherever it
        /// sits.
        /// </summary>
        private string Messages => string.Join("\n", Get<ListBox>("messageListBox").Items.Cast<string>());

        private void Type(string textBox, string text) => Get<TextBox>(textBox).Text = text;

        [Fact]
        public void StartOpensTheMainWindowWithItsTabs()
        {
            Open();
            Assert.True(form.Visible);
            Assert.Equal(new[] { "Home", "Machine", "Settings", "Diagnostic", "About" }, Get<TabControl>("mainTabControl").TabPages.Cast<TabPage>().Select(p => p.Text));
            Assert.Contains("Welcome", Messages);
        }

        [Fact]
        public void SecondStartOpensNoSecondWindow()
        {
            string exe = Path.Combine(BinFolder, "LanleRio.exe");
            // Runs the built executable under mono with work as the working folder, so both copies
            // start the same way.
            var info = new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false, WorkingDirectory = work };
            using (Process first = Process.Start(info))
            {
                try
                {
                    // The first copy holds the lock file once it runs.
                    string lockFile = Path.Combine(Path.GetTempPath(), "LanleRio.lock");
                    // Waits until the lock file exists and CanLock fails on it, which means the
                    // first copy holds the lock.
                    Assert.True(Pump(() => File.Exists(lockFile) && !CanLock(lockFile), 30000));
                    using (Process second = Process.Start(info))
                    {
                        // The second copy has to leave by itself within 15 s with exit code 0,
                        // while the first keeps running.
                        Assert.True(second.WaitForExit(15000));
                        Assert.Equal(0, second.ExitCode);
                    }

                    Assert.False(first.HasExited);
                }
                finally
                {
                    // Kill sits in finally so the first copy never outlives the test, even when an
                    // assertion fails.
                    first.Kill();
                }
            }
        }

        /// <summary>
        /// Opens the file with shared read/write and tries to lock its first byte. An IOException
        /// from Lock means another process holds that byte; a successful lock is released at once.
        /// </summary>
        private static bool CanLock(string file)
        {
            using (var stream = new FileStream(file, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
            {
                try
                {
                    stream.Lock(0, 1);
                    stream.Unlock(0, 1);
                    return true;
                }
                catch (IOException)
                {
                    return false;
                }
            }
        }

        [Fact]
        public void CncConnectionEndsAtTheLicenceRefusalAndFallsBackToPcMode()
        {
            // Building CMachine directly shows the licence refusal; the form opened next must then
            // fall back to PC mode with no machine.
            var refusal = Assert.ThrowsAny<Exception>(() => new Lorvelio.CLDATAPI.DataAPI.CMachine("LanleRio"));
            Assert.Contains("Failed to check out feature", refusal.Message);
            Open();
            Assert.Equal("PCmode", Get<object>("appMode").ToString());
            Assert.Equal("none", Get<object>("Machine").ToString());
            Assert.Equal(BinFolder, Get<string>("defaultProgramPath"));
        }

        [Fact]
        public void MachineTabRefusesBadGearRangesAndSavesGoodOnes()
        {
            Open();
            Get<TabControl>("mainTabControl").SelectedIndex = 1;
            // Two left gears with gear 2 set from 900 to 800 (maximum below minimum) give
            // RPM_error31, and nothing is saved, so FirstRun stays true.
            Get<RadioButton>("leftMainGear2radioButton").Checked = true;
            Type("gear1minRPMleftTextBox", "100");
            Type("gear1maxRPMleftTextBox", "1000");
            Type("gear2minRPMleftTextBox", "900");
            Type("gear2maxRPMleftTextBox", "800");
            Click("SaveMachineParButton_Click");
            Assert.Equal(Text("RPM_error31"), Get<Label>("machineMessageLabel").Text);
            Assert.True(Settings.FirstRun);

            Type("gear2maxRPMleftTextBox", "3000");
            Click("SaveMachineParButton_Click");
            // A fresh SettingsManager reads the file the form wrote, so the asserts check what was
            // saved rather than the form's object in memory.
            var saved = new SettingsManager(SettingsFile);
            saved.LoadSettings();
            Assert.False(saved.FirstRun);
            Assert.Equal(2, saved.LeftGearNum);
            Assert.Equal(3000, saved.Gear2leftMaxRPM);
            Assert.Equal(900, saved.Gear2leftMinRPM);
        }

        private string Text(string key) => Get<System.Resources.ResourceManager>("rm").GetString(key);

        [Fact]
        public void SettingsAreSavedAndReadBackOnTheNextStart()
        {
            Open();
            Get<TabControl>("mainTabControl").SelectedIndex = 2;
            Get<CheckBox>("enableDataCollectionCheckBox").Checked = true;
            Get<CheckBox>("alwaysOnTopCheckBox").Checked = true;
            Type("excelFileNameTextBox", "Curve");
            Type("excelFilePathTextBox", work);
            Click("SaveSettingsButton_Click");
            Assert.Contains(Text("String32"), Messages);
            // The window is closed and disposed, and the second Open has to rebuild everything
            // from the saved file, including TopMost from the always-on-top option.
            form.Close();
            form.Dispose();

            Open();
            Assert.True(Settings.EnableDataCollection);
            Assert.True(form.TopMost);
            Get<TabControl>("mainTabControl").SelectedIndex = 2;
            Assert.Equal("Curve", Get<TextBox>("excelFileNameTextBox").Text);
            Assert.Equal(work, Get<TextBox>("excelFilePathTextBox").Text);
        }

        [Fact]
        public void GcodeChangesGearsOnTheWayAndWrapsTheSubSpindleSide()
        {
            Open();
            // The enum value is parsed from its name. This machine type with the right spindle
            // selected makes the program open with G141, P9999, G141.
            Set("Machine", Enum.Parse(typeof(MainForm.MachineType), "lathe1T2SP"));
            Settings.RightSubSpindleMaxRPM = 4000;
            Type("automaticTestMaxRpmTextBox", "1400");
            Get<RadioButton>("rigthSpindleRadioButton").Checked = true;
            Settings.RightGearNum = 2;
            Settings.Gear1rightMinRPM = 0;
            Settings.Gear1rightMaxRPM = 1000;
            Settings.Gear2rightMinRPM = 1001;
            Settings.Gear2rightMaxRPM = 4000;
            Settings.AutomaticTestMinRPM = 600;
            Settings.AutomaticTestMaxRPM = 1400;
            Settings.AutomaticTestStepsRPM = 400;
            Settings.AutomaticTestDwellRPM = 2;
            // Trace: 600 lies in gear 1 (0 to 1000), so M41 then S600. 600 + 400 = 1000 is still
            // gear 1. 1400 passes 1000, so M05, M42, S1400. Each step is followed by G04 F2.0.
            string file = Path.Combine(work, "GEARS.MIN");
            Assert.True((bool)Call("CreateGcodeFile", file));
            Assert.Equal(
                new[] { "G141", "P9999", "G141", "( MAX RPM: 1400 )", "( MIN RPM: 600 )", "( STEP: 400 )", "G50 S1400", "M41", "G97 S600 M03", "G04 F2.0", "S1000 M03", "G04 F2.0", "M05", "M42", "S1400 M03", "G04 F2.0", "M05", "M02" },
                File.ReadAllLines(file));
        }

        [Fact]
        public void SetMaxRpmRewritesTheG50LinesAndKeepsTheBackup()
        {
            Open();
            string previous = Directory.GetCurrentDirectory();
            // SetG50 works on TURNING.MIN in the current directory, which is process-wide state,
            // so it is switched to work and restored in finally.
            Directory.SetCurrentDirectory(work);
            try
            {
                File.Copy(Path.Combine(BinFolder, "TURNING.MIN"), "TURNING.MIN");
                Assert.False((bool)Call("SetG50", "2500"));
                // Each rewritten line is kept as a "( WAS ... )" comment followed by G50 S2500.
                // The lines "( G50 S9000 )" and "G50 S2000" come out unchanged, the untouched
                // program is kept as TURNING.BCK, and no TURNING.PRV remains.
                Assert.Equal(
                    new[] { "( TURNING )", "( WAS G50 S4000 )", "G50 S2500", "G141", "( WAS G50 S5000 )", "G50 S2500", "G140", "( WAS G50 S3000 )", "G50 S2500", "( G50 S9000 )", "G50 S2000", "M02" },
                    File.ReadAllLines("TURNING.MIN"));
                Assert.Equal(File.ReadAllText(Path.Combine(BinFolder, "TURNING.MIN")), File.ReadAllText("TURNING.BCK"));
                Assert.False(File.Exists("TURNING.PRV"));
                Pump(() => Messages.Contains(Text("String26")), 2000);
                Assert.Contains(Text("String26"), Messages);
            }
            finally
            {
                Directory.SetCurrentDirectory(previous);
            }
        }

        [Fact]
        public void G50RewriteThatFailsPutsTheProgramBack()
        {
            Open();
            string previous = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(work);
            try
            {
                // A G50 line with a trailing M03 makes the rewrite fail, and the file then reads
                // byte for byte as it was written.
                File.WriteAllText("TURNING.MIN", "G50 S4000\nG50 S3000 M03\nM02\n");
                Assert.False((bool)Call("SetG50", "2500"));
                Assert.Equal("G50 S4000\nG50 S3000 M03\nM02\n", File.ReadAllText("TURNING.MIN"));
                Assert.False(File.Exists("TURNING.PRV"));
            }
            finally
            {
                Directory.SetCurrentDirectory(previous);
            }
        }

        [Fact]
        public void G50RewriteOnATwoSpindleLatheFollowsTheSpindleMarkers()
        {
            Open();
            Set("Machine", Enum.Parse(typeof(MainForm.MachineType), "lathe1T2SP"));
            // With the left main spindle's values, the G50 after G141 stays S5000, while those
            // before it and after G140 become S2500.
            Get<RadioButton>("useValuesLeftMainRadioButton").Checked = true;
            string previous = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(work);
            try
            {
                File.Copy(Path.Combine(BinFolder, "TURNING.MIN"), "TURNING.MIN");
                Call("SetG50", "2500");
                Assert.Equal(
                    new[] { "( TURNING )", "( WAS G50 S4000 )", "G50 S2500", "G141", "G50 S5000", "G140", "( WAS G50 S3000 )", "G50 S2500", "( G50 S9000 )", "G50 S2000", "M02" },
                    File.ReadAllLines("TURNING.MIN"));
            }
            finally
            {
                Directory.SetCurrentDirectory(previous);
            }
        }

        [Fact]
        public void SensorLinkGivesUpOnAnAbsentPortAndTurnsOff()
        {
            Open();
            // A device path that does not exist makes the connect attempt give up. The form then
            // clears the port name, unchecks the link and shows Disconnected.
            Settings.ComPortName = "/dev/ttyLanleRioAbsent";
            CheckBox link = Get<CheckBox>("linkOnOffCheckBox");
            Press("linkOnOffCheckBox");
            Assert.True(link.Checked);
            Assert.True(Pump(() => Get<object>("LinkAction").ToString() == "notConnected"));
            Assert.Contains(Text("Connection_Canceled"), Messages);
            Assert.Equal(string.Empty, Settings.ComPortName);
            Assert.False(link.Checked);
            Assert.Equal(Text("Disconnected"), link.Text);

            // The Diagnostic tab asks the sensor only through an open port.
            Get<TextBox>("infoTextBox1").Text = "123";
            Click("ReadSensorButton_Click");
            Assert.Equal(string.Empty, Get<TextBox>("infoTextBox1").Text);
            Assert.Equal("notConnected", Get<object>("LinkAction").ToString());
        }

        [Fact]
        public void LinkButtonFindsTheSensorAndThePictureSwitchesItOff()
        {
            sensor = new GripSensorProcess("1500 0\n");
            Open();

            // Without a port the link button opens the discovery dialog, which lists the sensor; OK takes it.
            var answer = new System.Windows.Forms.Timer { Interval = 100 };
            answer.Tick += (s, e) =>
            {
                SensorDiscovery dialog = Application.OpenForms.OfType<SensorDiscovery>().FirstOrDefault(f => f.Visible);
                if (dialog != null)
                {
                    answer.Stop();
                    dialog.Controls.OfType<ListBox>().Single().SelectedItem = sensor.PortName;
                    dialog.AcceptButton.PerformClick();
                }
            };
            answer.Start();
            Press("linkOnOffCheckBox");
            Assert.Equal(sensor.PortName, Settings.ComPortName);

            CheckBox link = Get<CheckBox>("linkOnOffCheckBox");
            Assert.True(Pump(() => link.Text == Text("Connected")));
            Assert.True(link.Checked);
            // A green back color and enabled test buttons show the connected state; the force box
            // then follows the sensor's first value, 1500.
            Assert.Equal(Color.Green, link.BackColor);
            Assert.True(Get<Button>("automaticTestButton").Enabled && Get<Button>("manualTestButton").Enabled);
            Assert.True(Pump(() => Get<TextBox>("realtimeGripForceTextBox").Text == "1500"));
            Assert.True(Pump(() => Messages.Contains(Text("String55"))));

            // Clicking the picture switches the link off, and the force box shows "****" instead
            // of a value.
            Press("bluetoothPictureBox");
            Assert.True(Pump(() => Get<object>("LinkAction").ToString() == "notConnected"));
            Assert.False(link.Checked);
            Assert.Equal(Text("Disconnected"), link.Text);
            Assert.Equal("****", Get<TextBox>("realtimeGripForceTextBox").Text);
        }

        [Fact]
        public void DiagnosticReadsTheSensorInfoAndSendsACommand()
        {
            Connect("1500 0\nM00000=00417\nM00002=00250\nM00004=00001\nM00012=02403\nM00014=02409\nM00024=00031\nM00048=00107\nM00050=02501\n");
            Get<TabControl>("mainTabControl").SelectedIndex = 3;
            Press("readSensorButton");
            Assert.True(Pump(() => Get<TextBox>("infoTextBox8").Text != string.Empty));
            // Month names come from the current culture, so the expected texts match whatever
            // culture the host runs under.
            Func<int, string> month = CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName;
            Assert.Equal(
                new[] { "417", "00250", Text("RPM_available"), month(3) + " 2024", month(9) + " 2024", "00031", "00107", month(1) + " 2025" },
                Enumerable.Range(1, 8).Select(i => Get<TextBox>("infoTextBox" + i).Text));

            // The typed command is sent as it is, and the reply box shows the sensor's answer
            // line.
            Type("sendTextBox", "C00026M00024V00000E");
            Press("sendButton");
            Assert.True(Pump(() => Get<TextBox>("replyTextBox").Text == "R00026M00024V00031E"));
        }

        [Fact]
        public void ZeroSetAndUnitsChangeWhatTheSensorSends()
        {
            Connect("1500 0\n");
            TextBox force = Get<TextBox>("realtimeGripForceTextBox");
            Assert.True(Pump(() => force.Text == "1500"));
            // After the zero set, the sensor's 1500 reads as 0.
            Press("zeroSetButton");
            Assert.True(Pump(() => force.Text == "0"));
            Assert.True(Pump(() => Messages.Contains(Text("task2"))));

            Get<TabControl>("mainTabControl").SelectedIndex = 2;
            // Press toggles the radio button, and the units apply only after Save, which also
            // changes the unit label to kgf.
            Press("kiloRadioButton");
            Press("saveSettingsButton");
            Assert.Equal("kgf", Get<Label>("unitLabel").Text);
            Assert.Equal(MainForm.Units.kgf, Settings.SensorUnits);

            // 1000 N above the zero is 102 kgf, which the sensor sends in tens.
            sensor.Write("2500 0\n");
            Assert.True(Pump(() => force.Text == "100"));
        }

        /// <summary>
        /// Model grip curve for the sensor lines: at 0 RPM it gives 2000, and at 2500 RPM it gives
        /// 2000 - 6250000 / 5000 = 750.
        /// </summary>
        private static double GripForce(double rpm) => 2000 - rpm * rpm / 5000;

        [Fact]
        public void ManualTestRecordsTheSensorAndExportsTheCurveAndTheLog()
        {
            // Each speed is held for five lines (half a second), up to 2500 RPM and down again.
            int[] speeds = { 0, 500, 1000, 1500, 2000, 2500, 2000, 1500, 1000, 500 };
            // Each force/RPM line repeats five times, so the ten speeds make 50 lines.
            Connect(string.Concat(speeds.SelectMany(rpm => Enumerable.Repeat($"{GripForce(rpm)} {rpm}\n", 5))));
            // With Curve-3.xlsx already in the folder, the export is expected in Curve-4.xlsx.
            File.WriteAllText(Path.Combine(work, "Curve-3.xlsx"), string.Empty);
            Get<TabControl>("mainTabControl").SelectedIndex = 2;
            // Press toggles the check boxes, so these turn data collection and the log file on
            // from their state after Connect's settings load.
            Press("enableDataCollectionCheckBox");
            Type("excelFileNameTextBox", "Curve");
            Press("writeLogFileCheckBox");
            Press("saveSettingsButton");

            Press("manualTestButton");
            Press("manualTestStartReadyButton");
            Chart forceTime = Get<Chart>("forceTimeChartControl"), rpmTime = Get<Chart>("rpmTimeChartControl");
            // Sampling runs through a whole pass and stops once the speed is back at 0.
            Assert.True(Pump(() => rpmTime.Series[0].Points.Count > 60 && rpmTime.Series[0].Points.Skip(rpmTime.Series[0].Points.Count - 3).All(p => p.YValues[0] == 0)));
            Press("manualTestStopButton");
            Assert.True(Pump(() => Get<Button>("manualTestStartReadyButton").Enabled));
            // Each sample adds one point to both time charts, so their counts stay equal.
            Assert.Equal(rpmTime.Series[0].Points.Count, forceTime.Series[0].Points.Count);
            // Every speed the sensor sent appears in the RPM chart.
            Assert.Equal(speeds.Distinct().OrderBy(r => r).Select(r => (double)r), rpmTime.Series[0].Points.Select(p => p.YValues[0]).Distinct().OrderBy(r => r));

            // Done pairs force and speed into the curve (also written to a CSV file in the working folder) and writes
            // it to the next numbered workbook.
            string previous = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(work);
            try
            {
                // Pressed again after Stop, this button finishes the test. The CSV goes to the
                // current directory, hence the switch to work.
                Press("manualTestButton");
            }
            finally
            {
                Directory.SetCurrentDirectory(previous);
            }

            Assert.Single(Directory.GetFiles(work, "DataPointSeries-*.CSV"));
            Chart chart = Get<Chart>("forceRpmChartControl");
            // The curve holds one point per distinct speed, in ascending order: six points from 0
            // to 2500.
            Assert.Equal(new double[] { 0, 500, 1000, 1500, 2000, 2500 }, chart.Series[0].Points.Select(p => p.XValue));
            // A sample taken as the speed changes may pair the new speed with the force just before.
            Assert.All(chart.Series[0].Points, p => Assert.Equal(GripForce(p.XValue), p.YValues[0], 50.0));
            using (var package = new ExcelPackage(new FileInfo(Path.Combine(work, "Curve-4.xlsx"))))
            {
                ExcelWorksheet sheet = package.Workbook.Worksheets["Curve"];
                Assert.Equal("RPM", sheet.Cells[1, 1].Value);
                // Row 1 holds the header "RPM" and rows 2 to 7 the six curve points. Row 8 is
                // empty, and the sheet carries one drawing.
                Assert.Equal(chart.Series[0].Points.Select(p => new[] { p.XValue, p.YValues[0] }), Enumerable.Range(2, 6).Select(row => new[] { (double)sheet.Cells[row, 1].Value, (double)sheet.Cells[row, 2].Value }));
                Assert.Null(sheet.Cells[8, 1].Value);
                Assert.Equal(1, sheet.Drawings.Count);
            }

            Assert.Contains(Text("String45"), Messages);
            string log = File.ReadAllText(Path.Combine(work, "LanleRio.txt"));
            Assert.Contains("] " + Text("Start_Manual_Test"), log);
            Assert.Contains("] " + Text("String45"), log);

            // The curve is drawn, zooms and pans with the buttons, and a click on it selects that speed.
            using (var bitmap = new Bitmap(chart.Width, chart.Height))
            {
                chart.DrawToBitmap(bitmap, new Rectangle(Point.Empty, chart.Size));
                // Scans every pixel for RoyalBlue; at least one such pixel shows the series was
                // drawn.
                Assert.Contains(Enumerable.Range(0, bitmap.Width).SelectMany(x => Enumerable.Range(0, bitmap.Height).Select(y => bitmap.GetPixel(x, y).ToArgb())), argb => argb == Color.RoyalBlue.ToArgb());
            }

            Axis x = chart.ChartAreas[0].AxisX;
            double minimum = x.Minimum, maximum = x.Maximum;
            Press("chartZoomInButton");
            // Zoom in moves each end inward by 125. The right button then moves both ends 125
            // toward the minimum, and zoom all restores the first range.
            Assert.Equal(new[] { minimum + 125, maximum - 125 }, new[] { x.Minimum, x.Maximum });
            Press("chartRightButton");
            Assert.Equal(new[] { minimum, maximum - 250 }, new[] { x.Minimum, x.Maximum });
            Press("chartZoomAllButton");
            Assert.Equal(new[] { minimum, maximum }, new[] { x.Minimum, x.Maximum });

            // Pixel finds the position whose axis value is nearest 1500 RPM and nearest the force
            // of point 3 (0, 500, 1000, 1500), so the click lands on that point.
            Point onCurve = new Point(Pixel(x, chart.Width, 1500), Pixel(chart.ChartAreas[0].AxisY, chart.Height, chart.Series[0].Points[3].YValues[0]));
            typeof(Control).GetMethod("OnMouseClick", Flags).Invoke(chart, new object[] { new MouseEventArgs(MouseButtons.Left, 1, onCurve.X, onCurve.Y, 0) });
            Assert.InRange(Settings.SelectedRPM, 1480, 1520);
            Assert.True(Get<CalloutAnnotation>("forceRpmCallout").Visible);
        }

        [Fact]
        public void ManualTestWithFourSpeedsExportsThemUnsmoothed()
        {
            // Four speeds are too few for the degree-5 fit, which needs six.
            Connect(string.Concat(new[] { 0, 1000, 2000, 3000 }.SelectMany(rpm => Enumerable.Repeat($"{GripForce(rpm)} {rpm}\n", 5))));
            // Collection is switched on through the settings object. With no file name typed, the
            // workbook is GripForce-1.xlsx in the Excel folder that Connect set to work.
            Settings.EnableDataCollection = true;
            Press("manualTestButton");
            Press("manualTestStartReadyButton");
            Chart rpmTime = Get<Chart>("rpmTimeChartControl");
            Assert.True(Pump(() => rpmTime.Series[0].Points.Select(p => p.YValues[0]).Distinct().Count() == 4));
            Press("manualTestStopButton");
            Assert.True(Pump(() => Get<Button>("manualTestStartReadyButton").Enabled));
            Press("manualTestButton");

            Chart chart = Get<Chart>("forceRpmChartControl");
            Assert.Equal(new double[] { 0, 1000, 2000, 3000 }, chart.Series[0].Points.Select(p => p.XValue));
            using (var package = new ExcelPackage(new FileInfo(Path.Combine(work, "GripForce-1.xlsx"))))
            {
                ExcelWorksheet sheet = package.Workbook.Worksheets["GripForce"];
                Assert.Equal(chart.Series[0].Points.Select(p => new[] { p.XValue, p.YValues[0] }), Enumerable.Range(2, 4).Select(row => new[] { (double)sheet.Cells[row, 1].Value, (double)sheet.Cells[row, 2].Value }));
                Assert.Null(sheet.Cells[6, 1].Value);
            }
        }

        [Fact]
        public void ManualTestCurveHoldsTheMeanOfTheForcesAtEachSpeed()
        {
            // The samples a finished test leaves: three forces at 1000 RPM and one at 2000 RPM.
            Open();
            Chart forceTime = Get<Chart>("forceTimeChartControl"), rpmTime = Get<Chart>("rpmTimeChartControl");
            forceTime.Series[0].Points.Clear();
            rpmTime.Series[0].Points.Clear();
            foreach (double[] sample in new[] { new double[] { 10, 1000 }, new double[] { 20, 1000 }, new double[] { 30, 1000 }, new double[] { 50, 2000 } })
            {
                // Both series get X 0; samples pair up only by their index across the two charts.
                forceTime.Series[0].Points.Add(new DataPoint(0, sample[0]));
                rpmTime.Series[0].Points.Add(new DataPoint(0, sample[1]));
            }

            // Setting the idle state lets the press finish the test at once. The curve gets the
            // mean force per speed: (10 + 20 + 30) / 3 = 20 at 1000, and 50 at 2000.
            Set("ManualTestAction", MainForm.ManualTestStatus.idle);
            Press("manualTestButton");
            Assert.Equal(new[] { "1000:20", "2000:50" }, Get<Chart>("forceRpmChartControl").Series[0].Points.Select(p => p.XValue + ":" + p.YValues[0]));
        }

        [Fact]
        public void CurveCsvFilesKeepTheDecimalPointUnderACommaCulture()
        {
            Open();
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            string previous = Directory.GetCurrentDirectory();
            // Under de-DE the decimal separator is a comma, yet each CSV line must still read
            // "1500.5,2345.25".
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            Directory.SetCurrentDirectory(work);
            try
            {
                Chart chart = Get<Chart>("forceRpmChartControl");
                chart.Series[0].Points.Clear();
                chart.Series[0].Points.Add(new DataPoint(1500.5, 2345.25));
                Call("DumpChartPointSeriesOnFile", chart);
                Call("DumpPointSeriesOnFile", chart.Series[0].Points.ToList());
                // Both dump methods write a CSV file to the current directory, and each holds that
                // one point.
                Assert.All(Directory.GetFiles(work, "*.CSV"), file => Assert.Equal(new[] { "1500.5,2345.25" }, File.ReadAllLines(file)));

                string data = Path.GetFileNameWithoutExtension(Directory.GetFiles(work, "Data-*.CSV").Single());
                Call("CreateDemoChartFromCSVFile", chart, data);
                // Loaded into the chart the X value reads 1500, while LoadSimulatedDataFromCSV
                // keeps 1500.5.
                Assert.Equal(new[] { 1500, 2345.25 }, new[] { chart.Series[0].Points.Single().XValue, chart.Series[0].Points.Single().YValues[0] });
                var loaded = new List<double[,]>();
                Call("LoadSimulatedDataFromCSV", loaded, data + ".CSV");
                Assert.Equal(new[] { 1500.5, 2345.25 }, loaded.Single().Cast<double>());
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
                Directory.SetCurrentDirectory(previous);
            }
        }

        [Fact]
        public void ManualTestStartsAgainAfterCancel()
        {
            Connect("1500 1000\n");
            Press("manualTestButton");
            Press("manualTestStartReadyButton");
            Chart rpmTime = Get<Chart>("rpmTimeChartControl");
            Assert.True(Pump(() => rpmTime.Series[0].Points.Count > 3));
            Press("manualTestBackCancelButton");
            // Waits until the state leaves canceled, then counts the points so far; a new start
            // must add more than five on top.
            Pump(() => Get<object>("ManualTestAction").ToString() != "canceled");
            int canceledAt = rpmTime.Series[0].Points.Count;
            Press("manualTestStartReadyButton");
            Assert.True(Pump(() => rpmTime.Series[0].Points.Count > canceledAt + 5));
        }

        /// <summary>
        /// Tries every pixel along the axis and returns the one whose value is nearest to the given
        /// value; the chart must already be laid out.
        /// </summary>
        private static int Pixel(Axis axis, int size, double value) =>
            Enumerable.Range(0, size).OrderBy(p => Math.Abs(axis.PixelPositionToValue(p) - value)).First();

        [Fact]
        public void AutomaticTestPreparesTheProgramAndRecordsTheSensorInPcMode()
        {
            // The two lines alternate between 1500 at 600 RPM and 1400 at 900 RPM.
            Connect("1500 600\n1400 900\n");
            // GRIPFORCE.MIN is written to defaultProgramPath, so this points it at work.
            Set("defaultProgramPath", work);
            Press("automaticTestButton");
            // The button shows the panel. The test waits until the automatic test thread is no
            // longer alive before typing.
            Assert.True(Pump(() => Get<Panel>("automaticTestPanel").Visible && !Get<Thread>("automaticTestThread").IsAlive));
            Type("automaticTestMaxRpmTextBox", "2000");
            Type("automaticTestMinRpmTextBox", "500");
            Type("automaticTestStepsTextBox", "400");
            Type("automaticTestDwellTextBox", "3");
            Press("prepareProgramButton");
            Assert.True(Pump(() => Get<Button>("startAutomaticTestButton").Enabled));
            // Trace: 500, then 500 + 400 = 900, 1300, 1700. The next step, 2100, is above 2000 and
            // becomes S2000; each speed is followed by G04 F3.0.
            Assert.Equal(
                new[] { "( MAX RPM: 2000 )", "( MIN RPM: 500 )", "( STEP: 400 )", "G50 S2000", "G97 S500 M03", "G04 F3.0", "S900", "G04 F3.0", "S1300", "G04 F3.0", "S1700", "G04 F3.0", "S2000", "G04 F3.0", "M05", "M02" },
                File.ReadAllText(Path.Combine(work, "GRIPFORCE.MIN")).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries));
            Assert.Equal(Text("Gcode1"), Get<Label>("generatedProgramLabel").Text);

            // In PC mode the test adds the sensor's speed and force as a point on every pass until it is cancelled.
            Press("startAutomaticTestButton");
            Chart chart = Get<Chart>("forceRpmChartControl");
            Assert.True(Pump(() => chart.Series[0].Points.Count >= 10));
            // A second press cancels the running test. The chart panel then shows, and the series
            // is tagged "Valid Data".
            Press("automaticTestButton");
            Assert.True(Pump(() => Get<Panel>("chartPanel").Visible && !Get<Thread>("automaticTestThread").IsAlive));
            Assert.Equal("Valid Data", chart.Series[0].Tag);
            Assert.Contains(Text("Test_Canceled"), Messages);
            // Every distinct point is one of the two force/speed pairs the sensor sends.
            Assert.Equal(new[] { "600:1500", "900:1400" }, chart.Series[0].Points.Select(p => p.XValue + ":" + p.YValues[0]).Distinct().OrderBy(p => p));
        }

        [Fact]
        public void SmoothingDropsRepeatedSpeedsAndFitsTheCurve()
        {
            Open();
            var points = new List<DataPoint>();
            foreach (double rpm in new[] { 500, 750, 750, 1000, 1250, 1500, 1750, 2000, 2250 })
            {
                // The points lie on 3000 - 0.0004·rpm², with 750 given twice. Smoothing keeps one
                // 750, and a degree-5 fit reproduces the quadratic to three decimals.
                points.Add(new DataPoint(rpm, 3000 - 0.0004 * rpm * rpm));
            }

            var smoothed = (List<DataPoint>)Call("SmoothSeries", points, 5);
            Assert.Equal(new double[] { 500, 750, 1000, 1250, 1500, 1750, 2000, 2250 }, smoothed.Select(p => p.XValue));
            foreach (DataPoint p in smoothed)
            {
                Assert.Equal(3000 - 0.0004 * p.XValue * p.XValue, p.YValues[0], 3);
            }

            // Coefficients {1, 2, 3} at x = 2 give 1 + 2·2 + 3·4 = 17, so the first coefficient is
            // the constant term.
            Assert.Equal(new double[] { 17 }, (double[])Call("CalculateYFittedValues", new double[] { 2 }, new double[] { 1, 2, 3 }));
        }

        [Fact]
        public void UnitChangeRescalesThePlottedForces()
        {
            Open();
            Chart chart = Get<Chart>("forceRpmChartControl");
            chart.Series[0].Points.Clear();
            // One point at 1000 RPM with 100 N, tagged "Valid Data" as a finished curve is.
            Call("AddDataPointToChart", chart, 1000.0, 100.0);
            chart.Series[0].Tag = "Valid Data";
            Set("PrevSystemUnits", MainForm.Units.N);

            // The sensor acknowledges a unit command by echoing it with R for C.
            Get<List<string>>("sensorOutputStrings").Add("R00002M00000V00002E");
            // 100 N becomes 10.197 kgf (checked to six places), and the unit label follows.
            Assert.True((bool)Call("ChangeUnits", MainForm.Units.kgf));
            Assert.Equal(10.197, chart.Series[0].Points[0].YValues[0], 6);
            Assert.Equal("kgf", Get<Label>("unitLabel").Text);

            Set("PrevSystemUnits", MainForm.Units.kgf);
            // The acknowledgement is queued before the call, because ChangeUnits looks for the
            // echo in sensorOutputStrings; kgf to lbf multiplies by 2.20462.
            Get<List<string>>("sensorOutputStrings").Add("R00002M00000V00000E");
            Assert.True((bool)Call("ChangeUnits", MainForm.Units.lbf));
            Assert.Equal(10.197 * 2.20462, chart.Series[0].Points[0].YValues[0], 6);

            // Without the sensor's answer nothing changes.
            Assert.False((bool)Call("ChangeUnits", MainForm.Units.N));
            // After the refused change the settings still hold lbf, and Error5 is shown.
            Assert.Equal(MainForm.Units.lbf, Settings.SensorUnits);
            Assert.Contains(Text("Error5"), Messages);
        }
    }
}
