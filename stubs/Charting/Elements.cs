// Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's chart throws NotImplementedException):
// the chart elements, collections and enums that 019 LanleRio calls, holding their values for Chart to draw.
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public enum SeriesChartType { Point, Line }
    public enum CalloutStyle { SimpleLine, RoundedRectangle }
    public enum IntervalAutoMode { FixedCount, VariableCount }
    public enum DateTimeIntervalType { Auto }
    public enum ChartElementType { Nothing, PlottingArea, DataPoint }
    public enum AreaAlignmentOrientations { None }
    public enum AreaAlignmentStyles { None }
    public enum LightStyle { None, Realistic }
    public enum AxisEnabled { Auto, True, False }
    [Flags]
    public enum LabelAutoFitStyles { None = 0, IncreaseFont = 1, DecreaseFont = 2, StaggeredLabels = 4, LabelsAngleStep30 = 8, LabelsAngleStep45 = 16, WordWrap = 32 }
    public enum ChartDashStyle { NotSet, Dash }
    public enum GradientStyle { None, LeftRight }
    public enum ChartColorPalette { None }
    public enum TextAntiAliasingQuality { SystemDefault }

    public class DataPoint
    {
        public DataPoint() { YValues = new double[1]; }
        public DataPoint(double xValue, double yValue) { XValue = xValue; YValues = new[] { yValue }; }
        public double XValue { get; set; }
        public double[] YValues { get; set; }

        /// <summary>
        /// Any name other than "X" reads the first Y value. So "Y2" gives YValues[0] here, where
        /// the library reads the second Y value.
        /// </summary>
        internal double Value(string name) => name == "X" ? XValue : YValues[0];
    }

    public class DataPointCollection : Collection<DataPoint>
    {
        internal Series Owner;

        public DataPoint Add(params double[] y)
        {
            var point = new DataPoint { YValues = y };
            Add(point);
            return point;
        }

        /// <summary>valueName is "X" or "Y1".</summary>
        public DataPoint FindMaxByValue(string valueName) => this.OrderByDescending(p => p.Value(valueName)).FirstOrDefault();
        public DataPoint FindMinByValue(string valueName) => this.OrderBy(p => p.Value(valueName)).FirstOrDefault();
        public DataPoint FindByValue(double value, string valueName) => this.FirstOrDefault(p => p.Value(valueName) == value);

        /// <summary>
        /// Only adding and clearing points repaint the chart. Removing or replacing a point does
        /// not, whereas the library repaints on any change.
        /// </summary>
        protected override void InsertItem(int index, DataPoint item) { base.InsertItem(index, item); Owner?.Owner?.Invalidate(); }
        protected override void ClearItems() { base.ClearItems(); Owner?.Owner?.Invalidate(); }
    }

    public class Series : IDisposable
    {
        internal Chart Owner;

        public Series() : this(string.Empty) { }
        public Series(string name) { Name = name; Points = new DataPointCollection { Owner = this }; }
        public string Name { get; set; }
        public string ChartArea { get; set; }
        public SeriesChartType ChartType { get; set; }
        public int BorderWidth { get; set; } = 1;
        public object Tag { get; set; }
        public DataPointCollection Points { get; }
        public void Dispose() { }
    }

    public class SeriesCollection : Collection<Series>
    {
        internal Chart Owner;
        protected override void InsertItem(int index, Series item) { item.Owner = Owner; base.InsertItem(index, item); Owner.Invalidate(); }
    }

    public class ElementPosition
    {
        public bool Auto { get; set; } = true;
        public float X { get; set; }
        public float Y { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
    }

    public class ChartArea3DStyle
    {
        public int Inclination { get; set; }
        public LightStyle LightStyle { get; set; }
    }

    public class LabelStyle
    {
        public Font Font { get; set; }
        public string Format { get; set; } = string.Empty;
        public double Interval { get; set; }
        public bool TruncatedLabels { get; set; }
    }

    /// <summary>
    /// The default here is light gray; the library's grid default is black.
    /// </summary>
    public class Grid { public Color LineColor { get; set; } = Color.LightGray; }
    public class TickMark { public bool Enabled { get; set; } }
    public class AxisScrollBar { public bool Enabled { get; set; } }

    public class AxisScaleView
    {
        internal Axis Axis;
        public bool Zoomable { get; set; }
        /// <summary>
        /// The view is always the full axis range, and Zoomable is stored with nothing zooming.
        /// These values never narrow as a zoomed library view does.
        /// </summary>
        public double ViewMinimum => Axis.Minimum;
        public double ViewMaximum => Axis.Maximum;
    }

    public class Cursor
    {
        public double Position { get; set; } = double.NaN;
        public Color LineColor { get; set; } = Color.Red;
        public ChartDashStyle LineDashStyle { get; set; }
    }

    /// <summary>
    /// Minimum and Maximum read back the range in use: the value set, or, while it is NaN, the data's own range.
    /// </summary>
    public class Axis
    {
        internal ChartArea Area;
        internal bool IsX;
        private double minimum = double.NaN, maximum = double.NaN;

        internal Axis(ChartArea area, bool isX) { Area = area; IsX = isX; ScaleView = new AxisScaleView { Axis = this }; }

        /// <summary>
        /// When no range is set, it is the raw range of every series' points, with no rounding to
        /// whole intervals and no margin. For example, X values 3 and 7 give 3 to 7. The library
        /// rounds its automatic scale.
        /// </summary>
        public double Minimum { get => double.IsNaN(minimum) ? DataRange().Item1 : minimum; set { minimum = value; Area.Owner?.Invalidate(); } }
        public double Maximum { get => double.IsNaN(maximum) ? DataRange().Item2 : maximum; set { maximum = value; Area.Owner?.Invalidate(); } }
        public string Title { get; set; } = string.Empty;
        public Font TitleFont { get; set; }
        public AxisEnabled Enabled { get; set; }
        public bool IsMarginVisible { get; set; }
        public bool IsMarksNextToAxis { get; set; }
        public bool IsLabelAutoFit { get; set; }
        public int LabelAutoFitMaxFontSize { get; set; }
        public int LabelAutoFitMinFontSize { get; set; }
        public LabelAutoFitStyles LabelAutoFitStyle { get; set; }
        public LabelStyle LabelStyle { get; } = new LabelStyle();
        public int LineWidth { get; set; } = 1;
        public Grid MajorGrid { get; } = new Grid();
        public TickMark MinorTickMark { get; } = new TickMark();
        public AxisScrollBar ScrollBar { get; } = new AxisScrollBar();
        public double Interval { get; set; }
        public IntervalAutoMode IntervalAutoMode { get; set; }
        public DateTimeIntervalType IntervalType { get; set; }
        public AxisScaleView ScaleView { get; }

        public double PixelPositionToValue(double position)
        {
            RectangleF plot = Area.Owner.PlotRectangle;
            return IsX
                ? Minimum + (position - plot.Left) / plot.Width * (Maximum - Minimum)
                : Maximum - (position - plot.Top) / plot.Height * (Maximum - Minimum);
        }

        internal float ValueToPixel(double value) => PixelScale()(value);

        /// <summary>Value to pixel with the range read once, as a series' points need it (an unset range scans the data).</summary>
        internal Func<double, float> PixelScale()
        {
            RectangleF plot = Area.Owner.PlotRectangle;
            double min = Minimum, span = Maximum - min;
            if (IsX)
            {
                return value => (float)(plot.Left + (value - min) / span * plot.Width);
            }

            return value => (float)(plot.Bottom - (value - min) / span * plot.Height);
        }

        private Tuple<double, double> DataRange()
        {
            var values = Area.Owner == null ? new double[0]
                : Area.Owner.Series.SelectMany(s => s.Points).Select(p => IsX ? p.XValue : p.YValues[0]).ToArray();
            if (values.Length == 0)
            {
                return Tuple.Create(0.0, 1.0);
            }

            double min = values.Min(), max = values.Max();
            return min == max ? Tuple.Create(min - 1, max + 1) : Tuple.Create(min, max);
        }
    }

    public class ChartArea
    {
        internal Chart Owner;

        public ChartArea() { AxisX = new Axis(this, true); AxisY = new Axis(this, false); }
        public string Name { get; set; }
        public AreaAlignmentOrientations AlignmentOrientation { get; set; }
        public AreaAlignmentStyles AlignmentStyle { get; set; }
        public ChartArea3DStyle Area3DStyle { get; } = new ChartArea3DStyle();
        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public Color BackColor { get; set; } = Color.White;
        public Color BackSecondaryColor { get; set; }
        /// <summary>
        /// Chart always draws the plot's outline black, so BorderColor has no effect here.
        /// </summary>
        public Color BorderColor { get; set; } = Color.Black;
        public Cursor CursorX { get; } = new Cursor();
        public Cursor CursorY { get; } = new Cursor();
        public ElementPosition InnerPlotPosition { get; } = new ElementPosition();
        public ElementPosition Position { get; } = new ElementPosition();
    }

    public class ChartAreaCollection : Collection<ChartArea>
    {
        internal Chart Owner;
        protected override void InsertItem(int index, ChartArea item) { item.Owner = Owner; base.InsertItem(index, item); }
    }

    public class Annotation : IDisposable
    {
        internal Chart Owner;
        private bool visible = true;

        public string Name { get; set; }
        public bool Visible { get => visible; set { visible = value; Owner?.Invalidate(); } }
        public Axis AxisX { get; set; }
        public Axis AxisY { get; set; }
        public double AnchorX { get; set; } = double.NaN;
        public double AnchorY { get; set; } = double.NaN;
        /// <summary>
        /// Changing Text or the anchors does not repaint here; only Visible does. A moved callout
        /// therefore shows at the next paint, whereas the library repaints on such changes.
        /// </summary>
        public virtual string Text { get; set; } = string.Empty;
        public Color BackColor { get; set; } = Color.White;
        public void Dispose() { }
    }

    public class CalloutAnnotation : Annotation
    {
        public CalloutStyle CalloutStyle { get; set; }
    }

    public class AnnotationCollection : Collection<Annotation>
    {
        internal Chart Owner;
        public Annotation this[string name] => this.First(a => a.Name == name);
        protected override void InsertItem(int index, Annotation item) { item.Owner = Owner; base.InsertItem(index, item); }
    }

    public class BorderSkin
    {
        public Color BackColor { get; set; }
        public Color BackSecondaryColor { get; set; }
        public Color BorderColor { get; set; }
        public int BorderWidth { get; set; }
        public Color PageColor { get; set; }
    }

    public class HitTestResult
    {
        public ChartElementType ChartElementType { get; internal set; }
        public Series Series { get; internal set; }
        public int PointIndex { get; internal set; } = -1;
    }
}
