using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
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
    /// lathe API finds its dependency file and control type, so it stops at the licence refusal.
    /// </summary>
    public class MainFormTests : IDisposable
    {
        private const BindingFlags Flags = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
        private static readonly string BinFolder = AppDomain.CurrentDomain.BaseDirectory;
        private static readonly string SettingsFile = Path.Combine(BinFolder, "LanleRioSettings.xml");
        private readonly string work = Path.Combine(Path.GetTempPath(), "lanlerio-" + Guid.NewGuid().ToString("N"));
        private MainForm form;

        static MainFormTests()
        {
            LorvelioDrives.Seed("Shareddll/LDATAPI.dll", "8", LorvelioDrives.OacKey);
        }

        public MainFormTests()
        {
            Directory.CreateDirectory(work);
            File.Delete(SettingsFile);
        }

        public void Dispose()
        {
            form?.Close();
            form?.Dispose();
            Directory.Delete(work, true);
        }

        private MainForm Open()
        {
            form = new MainForm();
            form.Show();
            Pump(() => false, 200);
            return form;
        }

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

        private object Call(string name, params object[] args) =>
            typeof(MainForm).GetMethods(Flags).Single(m => m.Name == name && m.GetParameters().Length == args.Length).Invoke(form, args);

        private void Click(string handler) => Call(handler, form, EventArgs.Empty);

        private T Get<T>(string name)
        {
            FieldInfo field = typeof(MainForm).GetField(name, Flags);
            return (T)(field != null ? field.GetValue(form) : typeof(MainForm).GetProperty(name, Flags).GetValue(form));
        }

        private void Set(string name, object value) => typeof(MainForm).GetField(name, Flags).SetValue(form, value);

        private SettingsManager Settings => Get<SettingsManager>("settings");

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
            var info = new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false, WorkingDirectory = work };
            using (Process first = Process.Start(info))
            {
                try
                {
                    // The first copy holds the lock file once it runs.
                    string lockFile = Path.Combine(Path.GetTempPath(), "LanleRio.lock");
                    Assert.True(Pump(() => File.Exists(lockFile) && !CanLock(lockFile), 30000));
                    using (Process second = Process.Start(info))
                    {
                        Assert.True(second.WaitForExit(15000));
                        Assert.Equal(0, second.ExitCode);
                    }

                    Assert.False(first.HasExited);
                }
                finally
                {
                    first.Kill();
                }
            }
        }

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
        public void PrepareWritesTheGcodeProgramForTheEnteredRange()
        {
            Open();
            Set("defaultProgramPath", work);
            Click("StartTestButton_Click");
            Assert.True(Pump(() => Get<Panel>("automaticTestPanel").Visible && !Get<Thread>("automaticTestThread").IsAlive));
            Type("automaticTestMaxRpmTextBox", "2000");
            Type("automaticTestMinRpmTextBox", "500");
            Type("automaticTestStepsTextBox", "400");
            Type("automaticTestDwellTextBox", "3");
            Click("PrepareProgramButton_Click");
            Assert.True(Pump(() => Get<Button>("startAutomaticTestButton").Enabled));
            Assert.Equal(
                new[] { "( MAX RPM: 2000 )", "( MIN RPM: 500 )", "( STEP: 400 )", "G50 S2000", "G97 S500 M03", "G04 F3.0", "S900", "G04 F3.0", "S1300", "G04 F3.0", "S1700", "G04 F3.0", "S2000", "G04 F3.0", "M05", "M02" },
                File.ReadAllText(Path.Combine(work, "GRIPFORCE.MIN")).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries));
            Assert.Equal(Text("Gcode1"), Get<Label>("generatedProgramLabel").Text);
        }

        [Fact]
        public void GcodeChangesGearsOnTheWayAndWrapsTheSubSpindleSide()
        {
            Open();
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
            Directory.SetCurrentDirectory(work);
            try
            {
                File.Copy(Path.Combine(BinFolder, "TURNING.MIN"), "TURNING.MIN");
                Assert.False((bool)Call("SetG50", "2500"));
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
        public void G50RewriteOnATwoSpindleLatheFollowsTheSpindleMarkers()
        {
            Open();
            Set("Machine", Enum.Parse(typeof(MainForm.MachineType), "lathe1T2SP"));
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
        public void ChartPointsDrawZoomAndPan()
        {
            Open();
            Chart chart = Get<Chart>("forceRpmChartControl");
            chart.Series[0].Points.Clear();
            for (int rpm = 500; rpm <= 3000; rpm += 250)
            {
                Call("AddDataPointToChart", chart, (double)rpm, 2000.0 - rpm / 10.0);
            }

            Call("FitChartView", chart);
            using (var bitmap = new Bitmap(chart.Width, chart.Height))
            {
                chart.DrawToBitmap(bitmap, new Rectangle(Point.Empty, chart.Size));
                Assert.Contains(Enumerable.Range(0, bitmap.Width).SelectMany(x => Enumerable.Range(0, bitmap.Height).Select(y => bitmap.GetPixel(x, y).ToArgb())), argb => argb == Color.RoyalBlue.ToArgb());
            }

            Axis x = chart.ChartAreas[0].AxisX;
            Assert.Equal(0, x.Minimum);
            Assert.Equal(3312.5, x.Maximum);
            Button zoomIn = Get<Button>("chartZoomInButton");
            Call("ChartViewControls_Click", zoomIn, EventArgs.Empty);
            Assert.Equal(125, x.Minimum);
            Assert.Equal(3187.5, x.Maximum);
            Call("ChartViewControls_Click", Get<Button>("chartRightButton"), EventArgs.Empty);
            Assert.Equal(0, x.Minimum);
            Call("ChartViewControls_Click", Get<Button>("chartZoomAllButton"), EventArgs.Empty);
            Assert.Equal(3312.5, x.Maximum);

            // After a test a click on the curve selects that speed for Set Max RPM.
            Set("allowCallouts", true);
            Point onCurve = new Point(Pixel(x, chart.Width, 1500), Pixel(chart.ChartAreas[0].AxisY, chart.Height, 1850));
            Call("ForceRpmChartControl_MouseClick", chart, new MouseEventArgs(MouseButtons.Left, 1, onCurve.X, onCurve.Y, 0));
            Assert.InRange(Settings.SelectedRPM, 1480, 1520);
            Assert.True(Get<CalloutAnnotation>("forceRpmCallout").Visible);
        }
    
        private static int Pixel(Axis axis, int size, double value) =>
            Enumerable.Range(0, size).OrderBy(p => Math.Abs(axis.PixelPositionToValue(p) - value)).First();

        [Fact]
        public void ExcelExportWritesTheNextNumberedWorkbook()
        {
            Open();
            Settings.ExcelFilePath = work;
            Settings.ExcelFileName = "Curve";
            File.WriteAllText(Path.Combine(work, "Curve-3.xlsx"), string.Empty);
            Chart chart = Get<Chart>("forceRpmChartControl");
            chart.Series[0].Points.Clear();
            Call("AddDataPointToChart", chart, 1000.0, 1500.0);
            Call("AddDataPointToChart", chart, 2000.0, 1200.0);
            Call("OutputExcelFile");
            using (var package = new ExcelPackage(new FileInfo(Path.Combine(work, "Curve-4.xlsx"))))
            {
                ExcelWorksheet sheet = package.Workbook.Worksheets["Curve"];
                Assert.Equal("RPM", sheet.Cells[1, 1].Value);
                Assert.Equal(2000.0, sheet.Cells[3, 1].Value);
                Assert.Equal(1200.0, sheet.Cells[3, 2].Value);
                Assert.Equal(1, sheet.Drawings.Count);
            }

            Assert.Contains(Text("String45"), Messages);
        }

        [Fact]
        public void SensorLinkGivesUpOnAnAbsentPortAndTurnsOff()
        {
            Open();
            Settings.ComPortName = "/dev/ttyLanleRioAbsent";
            CheckBox link = Get<CheckBox>("linkOnOffCheckBox");
            Click("LinkOnOffCheckBox_Click");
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

            // Switching a live link off closes it and clears the readings.
            link.Checked = true;
            Set("LinkAction", Enum.Parse(Get<object>("LinkAction").GetType(), "connected"));
            Get<TextBox>("realtimeRPMtextBox").Text = "1200";
            Click("LinkOnOffCheckBox_Click");
            Assert.True(Pump(() => Get<object>("LinkAction").ToString() == "notConnected"));
            Assert.Equal("****", Get<TextBox>("realtimeRPMtextBox").Text);
            Assert.Contains(Text("Sensor_Disconnected"), Messages);
        }

        [Fact]
        public void SmoothingDropsRepeatedSpeedsAndFitsTheCurve()
        {
            Open();
            var points = new List<DataPoint>();
            foreach (double rpm in new[] { 500, 750, 750, 1000, 1250, 1500, 1750, 2000, 2250 })
            {
                points.Add(new DataPoint(rpm, 3000 - 0.0004 * rpm * rpm));
            }

            var smoothed = (List<DataPoint>)Call("SmoothSeries", points, 5);
            Assert.Equal(new double[] { 500, 750, 1000, 1250, 1500, 1750, 2000, 2250 }, smoothed.Select(p => p.XValue));
            foreach (DataPoint p in smoothed)
            {
                Assert.Equal(3000 - 0.0004 * p.XValue * p.XValue, p.YValues[0], 3);
            }

            Assert.Equal(new double[] { 17 }, (double[])Call("CalculateYFittedValues", new double[] { 2 }, new double[] { 1, 2, 3 }));
        }

        [Fact]
        public void UnitChangeRescalesThePlottedForces()
        {
            Open();
            Chart chart = Get<Chart>("forceRpmChartControl");
            chart.Series[0].Points.Clear();
            Call("AddDataPointToChart", chart, 1000.0, 100.0);
            chart.Series[0].Tag = "Valid Data";
            Set("PrevSystemUnits", MainForm.Units.N);

            // The sensor acknowledges a unit command by echoing it with R for C.
            Get<List<string>>("sensorOutputStrings").Add("R00002M00000V00002E");
            Assert.True((bool)Call("ChangeUnits", MainForm.Units.kgf));
            Assert.Equal(10.197, chart.Series[0].Points[0].YValues[0], 6);
            Assert.Equal("kgf", Get<Label>("unitLabel").Text);

            Set("PrevSystemUnits", MainForm.Units.kgf);
            Get<List<string>>("sensorOutputStrings").Add("R00002M00000V00000E");
            Assert.True((bool)Call("ChangeUnits", MainForm.Units.lbf));
            Assert.Equal(10.197 * 2.20462, chart.Series[0].Points[0].YValues[0], 6);

            // Without the sensor's answer nothing changes.
            Assert.False((bool)Call("ChangeUnits", MainForm.Units.N));
            Assert.Equal(MainForm.Units.lbf, Settings.SensorUnits);
            Assert.Contains(Text("Error5"), Messages);
        }
    }
}
