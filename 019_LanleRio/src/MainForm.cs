/*
 * Main window of a grip-force test tool. On construction it fills the settings with first-run
 * defaults and then loads the stored settings file. It switches to PC mode when PrepareAPI returns
 * false, and then prepares the three charts, their callouts and the serial port. Force-over-time
 * and RPM-over-time samples are paired by index into a force-over-RPM curve and averaged per whole
 * RPM value. With at least six such values, the curve is replaced by a degree-5 least-squares
 * polynomial, which is drawn and also written to a CSV file. The automatic test runs on its own
 * foreground thread, which the AutomaticTestAction setter starts on demand.
 */
using Lorvelio.CLCMDAPI;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.IO;
using System.Resources;
using System.Drawing.Imaging;
using MathNet.Numerics.LinearAlgebra.Double;
using MathNet.Numerics.LinearAlgebra.Factorization;
using System.Windows.Forms.DataVisualization.Charting;
using System.IO.Ports;
using System.Configuration;
using System.Diagnostics;
using System.Globalization;
using System.Threading;
using CLDATAPI = Lorvelio.CLDATAPI.DataAPI;
using CMDATAPI = Lorvelio.CMDATAPI.DataAPI;


namespace LanleRio 
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Every caption on the form is looked up by key in this resource set, so the texts follow
        /// the current UI culture.
        /// </summary>
        private readonly ResourceManager rm = new ResourceManager("LanleRio.Strings", typeof(MainForm).Assembly);
        /// <summary>
        /// The settings file is kept beside the executable, not in the user's profile.
        /// </summary>
        private readonly SettingsManager settings = new SettingsManager(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LanleRioSettings.xml"));
        private readonly NumberFormatInfo numberFormatInfo = CultureInfo.CurrentCulture.NumberFormat;
        private readonly List<string> sensorOutputStrings = new List<string>();
        private readonly Stopwatch sensorLinkStopWatch = new Stopwatch();
        private readonly Stopwatch autoStartStopWatch = new Stopwatch();
        private readonly Stopwatch autoStopStopWatch = new Stopwatch();
        private readonly string forceTestProgramName = "GRIPFORCE.MIN";
        private readonly int unitPrecision = 1;
        private readonly bool sensorSimulation = false;
        private readonly bool outputExtraDebugInfo = false;

        private CLDATAPI.CMachine lorvelioLatheMachine;
        private CLDATAPI.CProgram lorvelioLatheProgram;
        private CLDATAPI.CSpec lorvelioLatheSpecs;
        private CLDATAPI.CSpindle lorvelioLatheCSpindle;
        private CLDATAPI.CIO lorvelioLatheIO;
        private Lorvelio.CLCMDAPI.CommandAPI.CProgram lorvelioCommandLatheProgram;
        private CMDATAPI.CMachine objMillMachine;
        private CMDATAPI.CProgram lorvelioMillProgram;
        private CMDATAPI.CSpec lorvelioMillSpecs;
        /// <summary>
        /// Stays none unless set elsewhere; CustomInitialize's switch has no case for none, so the
        /// spindle labels then keep their designer text.
        /// </summary>
        private MachineType Machine = MachineType.none;
        /// <summary>
        /// Starts in OSP mode; the constructor changes it to PC mode only when PrepareAPI returns
        /// false.
        /// </summary>
        private AppMode appMode = AppMode.OSPmode;
        private string machineName = string.Empty;
        private string serialNumber = string.Empty;
        private string defaultProgramPath = string.Empty;
        private string logFileName;
        private string prevLogLine = string.Empty;

        private LinkStatus LinkAction = LinkStatus.notConnected;
        private ManualTestStatus ManualTestAction = ManualTestStatus.none;
        private AutomaticTestStatus automaticTestAction = AutomaticTestStatus.none;
        /// <summary>
        /// Each test runs on a thread of its own, and the matching stop flag below is its request
        /// to end.
        /// </summary>
        private Thread automaticTestThread;
        private Thread manualTestThread;
        private bool stopAutomaticTestThread;
        private bool stopManualTestThread;
        private BackgroundWorker sensorConnectionWorker;
        private SensorDiscovery sensorDiscoveryForm;
        private string serialDataIn = string.Empty;
        private double realtimeGripForce;
        private int realtimeRPM;
        private Units PrevSystemUnits = Units.none;
        private int connectionCounter;
        private int sensorAliveCounter;
        private int changeUnitCounter;
        private int sensorResetCounter;
        private bool unitChangeSuccesfull;
        private bool sensorResetSuccesfull;
        private bool canConnect;
        private bool canConnectDisconnect = true;
        private bool enableTabChange = true;
        private bool runSimulatedTest;
        private int simDataIndex;
        private int counter;
        private int prevBlockNumber;
        /// <summary>
        /// Set to true whenever a chart is refilled with new data.
        /// </summary>
        private bool allowCallouts;
        private CalloutAnnotation forceRpmCallout;
        private CalloutAnnotation forceTimeCallout;
        private CalloutAnnotation rpmTimeCallout;
        private Series dataPointSerie;
        private Series forceTimeSerie;
        private Series rpmTimeSerie;

        public MainForm()
        {
            // Must run first, because CustomInitialize and the MouseWheel subscription use
            // controls that the designer code creates.
            InitializeComponent();

            // Values for a first start, before a settings file exists.
            settings.FirstRun = true;
            settings.SensorUnits = Units.N;
            settings.MainFormWidth = 1024;
            settings.MainFormHeight = 768;
            settings.LeftGearNum = 1;
            settings.RightGearNum = 1;
            settings.AutomaticTestMaxRPM = 3000;
            settings.AutomaticTestMinRPM = 500;
            settings.AutomaticTestStepsRPM = 250;
            settings.AutomaticTestDwellRPM = 5;
            settings.LeftSpindleSelected = true;
            settings.ExcelFileName = "GripForce";
            settings.ExcelFilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments);
            settings.LogFileName = "LanleRio";
            settings.LogFilePath = settings.ExcelFilePath;
            settings.SamplingInterval = 100;
            settings.ComPortName = string.Empty;
            // LoadSettings runs after all the defaults above, so any value it assigns replaces the
            // default.
            settings.LoadSettings();
            // Any extension on the stored name is replaced with txt. For example, path C:\Logs and
            // name run.log give C:\Logs\run.txt.
            logFileName = Path.ChangeExtension(Path.Combine(settings.LogFilePath, settings.LogFileName), "txt");

            // Without the controller API (or its licence) the program runs on this PC and writes its
            // program to the folder that the ProgramPath setting names.
            if (!PrepareAPI())
            {
                appMode = AppMode.PCmode;
            }

            if (appMode == AppMode.PCmode)
            {
                // The fallback applies only when the key is absent (null); a key present with an
                // empty value is kept as an empty path.
                defaultProgramPath = ConfigurationManager.AppSettings["ProgramPath"] ?? AppDomain.CurrentDomain.BaseDirectory;
            }

            // Runs after LoadSettings, so the unit radio button and unit label reflect the saved
            // SensorUnits.
            CustomInitialize();
            // Wheel events are wired only on the force-over-RPM chart, the one chart whose axes
            // CustomInitialize makes zoomable.
            forceRpmChartControl.MouseWheel += ForceRpmChartControl_MouseWheel;
        }

        /// <summary>
        /// The automatic test's state. Its thread ends once a phase sets idle, so preparing the machine and
        /// collecting data each start a new pass of it when none is running.
        /// </summary>
        private AutomaticTestStatus AutomaticTestAction
        {
            get
            {
                return automaticTestAction;
            }

            set
            {
                // The field is written before any thread starts, so a newly started thread reads
                // the new state.
                automaticTestAction = value;
                // The `!= true` test also covers a null thread, so the first run starts one. While
                // a thread is alive, setting either state only updates the field, so two test
                // threads never run at once.
                if ((value == AutomaticTestStatus.preparingMachine || value == AutomaticTestStatus.readyForDataCollection) && automaticTestThread?.IsAlive != true)
                {
                    // As a foreground thread, a running test keeps the process alive after the
                    // form closes, until the thread returns.
                    automaticTestThread = new Thread(AutomaticTestThread) { Name = "AutomaticTestThread", IsBackground = false };
                    automaticTestThread.Start();
                }
            }
        }

        /// <summary>
        /// after mainform is initialized, setup the controls and charts
        /// </summary>
        private void CustomInitialize()
        {
            //spindle1 is available on all machine types: set its text accordingly
            switch (Machine)
            {
                // Machines with a single spindle set only the first label; the second spindle
                // label is left as it is.
                case MachineType.lathe1T1SP:
                case MachineType.lathe2T1SP:
                     spindle1label.Text = rm.GetString("mainSpindle");
                    break;
                case MachineType.lathe1T2SP:
                case MachineType.lathe2T2SP:
                case MachineType.lathe3T2SP:
                    spindle1label.Text = rm.GetString("mainSpindle");
                    spindle2label.Text = rm.GetString("subSpindle");
                    break;
                case MachineType.lathe2SP:
                    spindle1label.Text = rm.GetString("leftSpindle");
                    spindle2label.Text = rm.GetString("rightSpindle");
                    break;
            }

            // The null checks here and the count and Contains checks below let this method run
            // again without creating or adding a second callout or series.
            if (forceRpmCallout == null)
            {
                forceRpmCallout = new CalloutAnnotation();
            }
            forceRpmCallout.Name = "calloutAnnotation";
            forceRpmCallout.CalloutStyle = CalloutStyle.RoundedRectangle;
            forceRpmCallout.BackColor = Color.Bisque;
            
            if (forceTimeCallout == null)
            {
                forceTimeCallout = new CalloutAnnotation();
            }
            forceTimeCallout.Name = "forceTimeCallout";
            forceTimeCallout.CalloutStyle = CalloutStyle.RoundedRectangle;
            forceTimeCallout.BackColor = Color.Bisque;

            if (rpmTimeCallout == null)
            {
                rpmTimeCallout = new CalloutAnnotation();
            }
            rpmTimeCallout.Name = "rpmTimeCallout";
            rpmTimeCallout.CalloutStyle = CalloutStyle.RoundedRectangle;
            rpmTimeCallout.BackColor = Color.Bisque;


    
            // All callouts start hidden.
            forceRpmCallout.Visible = false;
            forceTimeCallout.Visible = false;
            rpmTimeCallout.Visible = false;
            // A callout is added only to a chart that has no annotation yet, so a chart already
            // holding one keeps just that one.
            if (forceRpmChartControl.Annotations.Count < 1)
            {
                forceRpmChartControl.Annotations.Add(forceRpmCallout);
            }
            if (forceTimeChartControl.Annotations.Count < 1)
            {
                forceTimeChartControl.Annotations.Add(forceTimeCallout);
            }
            if (rpmTimeChartControl.Annotations.Count < 1)
            {
                rpmTimeChartControl.Annotations.Add(rpmTimeCallout);
            }

            if (dataPointSerie == null)
            {
                dataPointSerie = new Series("dataPointSerie");
            }
            if (forceTimeSerie == null)
            {
                forceTimeSerie = new Series("forceTimeSerie");
            }

            if (rpmTimeSerie == null)
            {
                rpmTimeSerie = new Series("rpmTimeSerie");
            }

            dataPointSerie.ChartType = SeriesChartType.Line;
            dataPointSerie.BorderWidth = 3;

            if (!forceRpmChartControl.Series.Contains(dataPointSerie))
            {
                forceRpmChartControl.Series.Add(dataPointSerie);
            }

            forceTimeSerie.ChartType = SeriesChartType.Line;
            forceTimeSerie.BorderWidth = 3;

            if (!forceTimeChartControl.Series.Contains(forceTimeSerie))
            {
                forceTimeChartControl.Series.Add(forceTimeSerie);
            }

            rpmTimeSerie.ChartType = SeriesChartType.Line;
            rpmTimeSerie.BorderWidth = 3;

            if (!rpmTimeChartControl.Series.Contains(rpmTimeSerie))
            {
                rpmTimeChartControl.Series.Add(rpmTimeSerie);
            }

            // ReadLine and WriteLine on the port use a bare carriage return as the line end, and a
            // write that cannot finish within 2000 ms throws a TimeoutException.
            serialPort.NewLine = "\r";
            serialPort.WriteTimeout = 2000;
            serialPort.ReadBufferSize = 256;
            serialPort.WriteBufferSize = 256;
            
            // PrevSystemUnits is reset to none for each of the three units. A unit outside these
            // three leaves the label and radio buttons unchanged.
            switch(settings.SensorUnits)
            {
                case Units.N:
                    unitLabel.Text = settings.SensorUnits.ToString();
                    PrevSystemUnits = Units.none;
                    newtonRadioButton.Checked = true;
                    break;
                case Units.kgf:
                    unitLabel.Text = settings.SensorUnits.ToString();
                    PrevSystemUnits = Units.none;
                    kiloRadioButton.Checked = true;
                    break;
                case Units.lbf:
                    unitLabel.Text = settings.SensorUnits.ToString();
                    PrevSystemUnits = Units.none;
                    poundRadioButton.Checked = true;
                    break;
            }
            
            SetControlsText();

            // Only the force-over-RPM chart can be zoomed.
            forceRpmChartControl.ChartAreas[0].AxisX.ScaleView.Zoomable = true;
            forceRpmChartControl.ChartAreas[0].AxisY.ScaleView.Zoomable = true;

            // Force and RPM axes show whole numbers, e.g. 1250. The time-chart X axes below show
            // one decimal, e.g. 12.3.
            forceRpmChartControl.ChartAreas[0].AxisX.LabelStyle.Format = "F0";
            forceRpmChartControl.ChartAreas[0].AxisY.LabelStyle.Format = "F0";

            forceTimeChartControl.ChartAreas[0].AxisX.LabelStyle.Format = "F1";
            forceTimeChartControl.ChartAreas[0].AxisY.LabelStyle.Format = "F0";

            rpmTimeChartControl.ChartAreas[0].AxisX.LabelStyle.Format = "F1";
            rpmTimeChartControl.ChartAreas[0].AxisY.LabelStyle.Format = "F0";
            
            // VariableCount lets the number of grid intervals change with the chart's size.
            forceRpmChartControl.ChartAreas[0].AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount;
            forceRpmChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;

            forceTimeChartControl.ChartAreas[0].AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount;
            forceTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;

            rpmTimeChartControl.ChartAreas[0].AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount;
            rpmTimeChartControl.ChartAreas[0].AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount;

            forceRpmChartControl.ChartAreas[0].AxisX.IntervalType = DateTimeIntervalType.Auto;
            forceRpmChartControl.ChartAreas[0].AxisY.IntervalType = DateTimeIntervalType.Auto;


            EmptyChartControl(forceRpmChartControl);
            EmptyChartControl(forceTimeChartControl);
            EmptyChartControl(rpmTimeChartControl);
        }

        private void SetControlsText()
        {
            // Keys such as String33 are resource names used as they stand. Three message labels
            // are cleared instead of loaded.
            startAutomaticTestButton.Text = rm.GetString("Start_Test");
            automaticTestButton.Text = rm.GetString("Automatic_Test");
            manualTestButton.Text = rm.GetString("Manual_Test");
            setMaxRpmButton.Text = rm.GetString("Set_Max_RPM");
            prepareProgramButton.Text = rm.GetString("String33");
            automaticTestMaxRPMlabel.Text = rm.GetString("String34");
            automaticTestMinRPMlabel.Text = rm.GetString("String42");
            automaticTestStepNumLabel.Text = rm.GetString("String35");
            automaticTestDwellLabel.Text = rm.GetString("String43");
            automaticTestSetupInstructionsLabel.Text = rm.GetString("String5");
            generatedProgramLabel.Text = rm.GetString("Gcode1");
            automaticTestTitleLabel.Text = rm.GetString("Automatic_Test");
            manualTestTitleLabel.Text = rm.GetString("Manual_Test");
            autoStartSamplingCheckBox.Text = rm.GetString("Auto_Start_Sampling");
            autoStopSamplingCheckBox.Text = rm.GetString("Auto_Stop_Sampling");
            samplingIntervalLabel.Text = rm.GetString("Sampling_Interval");
            manualTestMessagesLabel.Text = string.Empty;
            manualTestSetupInstructionsLabel.Text = rm.GetString("String5");
            manualTestRecordingLabel.Text = string.Empty;
            manualTestPointsCollectedLabel.Text = string.Empty;
            manualTestStopButton.Text = rm.GetString("Stop_Sampling");
            manualTestBackCancelButton.Text = rm.GetString("Cancel");
            startUseValuesButton.Text = rm.GetString("Execute");
            useValueCancelButton.Text = rm.GetString("Cancel");
            saveSettingsButton.Text = rm.GetString("save_settings");
            saveMachineParButton.Text = rm.GetString("save_settings");
            selectedMaxRPMlabel.Text = rm.GetString("Selected_Max_RPM");
            readSensorButton.Text = rm.GetString("Read_Sensor_Info");


        
        }

        /// <summary>
        /// Pairs point i of the force series with point i of the RPM series, so the RPM chart must
        /// hold at least as many points as the force chart, or the index lookup throws.
        /// </summary>
        private void CombineChartsbyXaxis(Chart forceTimeChart, Chart rpmTimeChart)
        {
            forceRpmChartControl.Series[0].Points.Clear();

            // NaN returns each axis bound to automatic scaling, so the new curve is not clipped to
            // the last view.
            forceRpmChartControl.ChartAreas[0].AxisY.Maximum = double.NaN;
            forceRpmChartControl.ChartAreas[0].AxisY.Minimum = double.NaN;
            forceRpmChartControl.ChartAreas[0].AxisX.Maximum = double.NaN;
            forceRpmChartControl.ChartAreas[0].AxisX.Minimum = double.NaN;
            forceRpmChartControl.ChartAreas[0].CursorX.Position = double.MinValue;
            forceRpmChartControl.ChartAreas[0].CursorY.Position = double.MinValue;
            forceRpmChartControl.Series[0].Points.Clear();
            // Enables callouts again for the freshly built curve.
            allowCallouts = true;

            // Create a list for the combined points, and at the same index the number of samples each point holds
            List<DataPoint> combinedPoints = new List<DataPoint>();
            List<int> sampleCounts = new List<int>();

            // Iterate through points in forceTimeChart
            for (int i = 0; i < forceTimeChart.Series[0].Points.Count; i++)
            {
                double forceValue = forceTimeChart.Series[0].Points[i].YValues[0];
                double rpm = rpmTimeChart.Series[0].Points[i].YValues[0];

                // Check if there's a point with the same X value in combinedPoints
                DataPoint existingPoint = combinedPoints.Find(p => (int)p.XValue == (int)rpm);

                if (existingPoint != null)
                {
                    // If a matching point is found, its Y becomes the mean of all its samples
                    int index = combinedPoints.IndexOf(existingPoint);
                    sampleCounts[index]++;
                    // Running mean: forces 100 then 110 give 100 + (110 - 100) / 2 = 105; a third
                    // sample of 120 gives 105 + (120 - 105) / 3 = 110, the mean of all three.
                    combinedPoints[index].YValues[0] = existingPoint.YValues[0] + (forceValue - existingPoint.YValues[0]) / sampleCounts[index];
                }
                else
                {
                    // If no matching point is found, add a new point to combinedPoints
                    combinedPoints.Add(new DataPoint(rpm, forceValue));
                    sampleCounts.Add(1);
                }
            }
            // Sorted by RPM ascending, which SmoothSeries relies on when it drops non-increasing X
            // values.
            List<DataPoint> orderedPoints = combinedPoints.OrderBy(p => p.XValue).ToList();

            // Six points or more (degree + 1) get the degree-5 fit and are written to a CSV file.
            // Fewer points are drawn as averaged, without smoothing.
            if (orderedPoints.Count > 5)
            {
                // A copy is passed because SmoothSeries removes entries from the list it receives;
                // the sorted list itself stays intact.
                List<DataPoint> fittedPointsFromData = orderedPoints.ToList();
                fittedPointsFromData = SmoothSeries(fittedPointsFromData, 5);

                // The file goes to the process's current working directory, named after the
                // current tick count.
                DumpPointSeriesOnFile(fittedPointsFromData);

                // Add the combined and smoothed points to the forceRpmChartControl after clearing the series
                foreach (var point in fittedPointsFromData)
                {
                    AddDataPointToChart(forceRpmChartControl, point.XValue, point.YValues[0]);
                }
            }
            else
            {
                // Add the combined points to the forceRpmChartControl after clearing the series
                foreach (var point in orderedPoints)
                {
                    AddDataPointToChart(forceRpmChartControl, point.XValue, point.YValues[0]);
                }

            }

            // The tag marks the series as holding a curve built from real test data.
            forceRpmChartControl.Series[0].Tag = "Valid Data";
        }






        /// <summary>
        /// Drops every point whose X is not greater than the last kept X, fits a polynomial of the
        /// given degree to the remaining points and returns new points at the same X values with
        /// the fitted Y. The input list is changed, and it must hold at least one point. For
        /// example, X values 500, 750, 750, 1000 keep 500, 750, 1000.
        /// </summary>
        private List<DataPoint> SmoothSeries(List<DataPoint> points, int degree) 
        { 
            List<DataPoint> calculatedPoints = new List<DataPoint>();

            double prevX = points[0].XValue;

            for (int i = 1; i < points.Count; i++)
            {
                if (points[i].XValue <= prevX)
                {
                    points.Remove(points[i]);
                    // Stepping back makes the element that moved into index i be checked next.
                    i--;
                    continue;
                }
                prevX = points[i].XValue;
            }

            // Sample data points
            double[] xData = points.Select(p => p.XValue).ToArray();
            double[] yData = points.Select(p => p.YValues[0]).ToArray();

            // Perform polynomial fitting 
            double[] coefficients = PolynomialFit(xData, yData, degree);

            // Calculate y values based on the fitted polynomial equation
            double[] yValues = CalculateYFittedValues(xData, coefficients);

            // Add the generated points to the series
            for (int i = 0; i < xData.Length; i++)
            {
                calculatedPoints.Add(new DataPoint(xData[i], yValues[i]));
            }

            return calculatedPoints;
        }

        /// <summary>
        /// Least-squares fit via thin QR. Each row of X is 1, x, x squared and so on up to x to the
        /// power degree, so coefficients[0] is the constant term. At least degree + 1 distinct x
        /// values are needed, or R is singular and cannot be inverted.
        /// </summary>
        public double[] PolynomialFit(double[] x, double[] y, int degree)
        {
            // Create a matrix for the independent variables
            var X = new DenseMatrix(x.Length, degree + 1);
            for (int i = 0; i < X.RowCount; i++)
            {
                for (int j = 0; j <= degree; j++)
                {
                    X[i, j] = Math.Pow(x[i], j);
                }
            }

            // Create a vector for the dependent variable
            var Y = new DenseVector(y).ToColumnMatrix();

            // Perform the QR factorization
            var qr = X.QR(QRMethod.Thin);

            // Solve for the coefficients using the QR factorization
            var R = qr.R.SubMatrix(0, degree + 1, 0, degree + 1);
            // Because X = QR, X times the inverse of R gives back Q; Q_t holds that Q, not its
            // transpose.
            var Q_t = X.Multiply(R.Inverse());
            // Solves R c = Q-transpose Y, giving c = inverse of R times Q-transpose Y, returned as
            // a plain array in ascending power order.
            var coefficients = R.Inverse().Multiply(Q_t.TransposeThisAndMultiply(Y)).Column(0).ToArray();

            return coefficients;
        }

        /// <summary>
        /// Evaluates the polynomial at each x with coefficients in ascending powers. For
        /// coefficients 1, 2, 3 at x = 2, the terms are 1*1, 2*2 and 3*4, which sum to 17.
        /// </summary>
        public double[] CalculateYFittedValues(double[] x, double[] coeff)
        {
            double[] result = new double[x.Length];

            int i = 0;

            foreach (double xx in x)
            { 
                double xfact = 1;
                foreach (double xi in coeff)
                {
                    result[i] += xi * xfact;
                    xfact *= xx;
                }

                i += 1;
            }

            return result;
        }

        /// <summary>
        /// Ordinary least-squares line through the points. An empty list makes Average throw, and
        /// all-equal X values make the slope's denominator zero.
        /// </summary>
        public static List<DataPoint> GenerateLinearBestFit(List<DataPoint> points)
        {
            // Calculate the averages of X and Y
            int count = points.Count;
            double xAverageF = points.Average(point => point.XValue);
            double loadF = points.Average(point => point.YValues[0]);

            // Calculate the sum of X^2 and X*Y for each point
            double xSquareF = points.Sum(point => point.XValue * point.XValue);
            double xyF = points.Sum(point => point.XValue * point.YValues[0]);

            // Calculate the coefficients a and b of the linear regression equation
            double a = (xyF / count - xAverageF * loadF) / (xSquareF / count - xAverageF * xAverageF);
            // b is the negated intercept, which is why the line below subtracts it. For (0,1),
            // (1,3), (2,5): a = (13/3 - 3) / (5/3 - 1) = 2 and b = 2 - 3 = -1, so y = 2x + 1.
            double b = a * xAverageF - loadF;

            // Generate the best-fit data points
            return points.Select(point => new DataPoint(point.XValue, a * point.XValue - b)).ToList();
        }

        /// <summary>
        /// Writes the first series of the chart as x,y lines with invariant-culture decimals, e.g.
        /// 1250,3456.5. The file goes to the current working directory, and its tick-count name
        /// makes each call create a new file.
        /// </summary>
        private void DumpChartPointSeriesOnFile(Chart chart)
        {
            // Write to CSV file part

            using (StreamWriter outputFile = new StreamWriter("Data-" + DateTime.Now.Ticks.ToString() + ".CSV"))
            {
                foreach (DataPoint parEl in chart.Series[0].Points)
                {
                    outputFile.WriteLine(string.Format(CultureInfo.InvariantCulture, "{0},{1}", parEl.XValue, parEl.YValues[0]));
                }
            }
        }

        /// <summary>
        /// Same CSV layout as the chart dump, but for a point list and under a different file-name
        /// prefix.
        /// </summary>
        private void DumpPointSeriesOnFile(List<DataPoint> series)
        {
            // Write to CSV file part

            using (StreamWriter outputFile = new StreamWriter("DataPointSeries-" + DateTime.Now.Ticks.ToString() + ".CSV"))
            {
                foreach (DataPoint parEl in series)
                {
                    outputFile.WriteLine(string.Format(CultureInfo.InvariantCulture, "{0},{1}", parEl.XValue, parEl.YValues[0]));
                }
            }
        }


        /// <summary>
        /// Loads x,y lines from the file name with .CSV appended, truncating each X to an integer,
        /// and then frames the points with a 10% margin. It expects at least one line, and each
        /// line needs two fields.
        /// </summary>
        private void CreateDemoChartFromCSVFile(Chart chart, string file)
        {
            chart.Series[0].Points.Clear();

            chart.ChartAreas[0].AxisY.Maximum = double.NaN;
            chart.ChartAreas[0].AxisY.Minimum = double.NaN;
            chart.ChartAreas[0].AxisX.Maximum = double.NaN;
            chart.ChartAreas[0].AxisX.Minimum = double.NaN;
            // NaN clears both cursors from the plot.
            chart.ChartAreas[0].CursorX.Position = double.NaN;
            chart.ChartAreas[0].CursorY.Position = double.NaN;
            chart.Series[0].Points.Clear();
            allowCallouts = true;

            using (StreamReader reader = new StreamReader(file + ".CSV"))
            {
                while (!reader.EndOfStream)
                {
                    var line = reader.ReadLine();
                    var values = line.Split(',');
                    chart.Series[0].Points.Add(new DataPoint((int)Convert.ToDouble(values[0], CultureInfo.InvariantCulture), Convert.ToDouble(values[1], CultureInfo.InvariantCulture)));
                }
            }

            double maxY = chart.Series[0].Points.FindMaxByValue("Y1").YValues[0];
            double minY = chart.Series[0].Points.FindMinByValue("Y1").YValues[0];
            double maxX = chart.Series[0].Points.FindMaxByValue("X").XValue;
            double minX = chart.Series[0].Points.FindMinByValue("X").XValue;

            // With X from 500 to 3000 the margin is 250, so the axis runs from 250 to 3250. A
            // single point gives a zero margin.
            double margin_X = Math.Abs(maxX - minX) / 10;
            double margin_Y = Math.Abs(maxY - minY) / 10;

            chart.ChartAreas[0].AxisX.Minimum = minX - margin_X;
            chart.ChartAreas[0].AxisX.Maximum = maxX + margin_X;
            chart.ChartAreas[0].AxisY.Minimum = minY - margin_Y;
            chart.ChartAreas[0].AxisY.Maximum = maxY + margin_Y;
        }

        /// <summary>
        /// Replaces the collection's contents with one 1-by-2 array per line, e.g. 12.5,3400
        /// becomes {12.5, 3400}.
        /// </summary>
        private void LoadSimulatedDataFromCSV(List<double[,]> dataCollection, string file)
        {
            dataCollection.Clear();

            using (StreamReader reader = new StreamReader(file))
            {
                while (!reader.EndOfStream)
                {
                    try
                    {
                        var line = reader.ReadLine();
                        var values = line.Split(',');
                        dataCollection.Add(new double[,] { { Convert.ToDouble(values[0], CultureInfo.InvariantCulture), Convert.ToDouble(values[1], CultureInfo.InvariantCulture) } });
                    }
                    catch { }
                }
            }
        }
    }
}
