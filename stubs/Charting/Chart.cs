// Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart (Mono's chart throws NotImplementedException):
// a control that draws the first chart area's axes, its series as plain lines or points, the cursors and the
// visible callouts with GDI+, and finds the data point under the mouse.
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Chart : Control, ISupportInitialize
    {
        /// <summary>
        /// Series take these four colors in turn by index, so a fifth series reuses the first
        /// color. Palette is not read here, whereas the library colors series from its palette.
        /// </summary>
        private static readonly Color[] Colors = { Color.RoyalBlue, Color.OrangeRed, Color.SeaGreen, Color.Purple };

        public Chart()
        {
            ChartAreas = new ChartAreaCollection { Owner = this };
            Series = new SeriesCollection { Owner = this };
            Annotations = new AnnotationCollection { Owner = this };
            DoubleBuffered = true;
            BackColor = Color.White;
        }

        public ChartAreaCollection ChartAreas { get; }
        public SeriesCollection Series { get; }
        public AnnotationCollection Annotations { get; }
        /// <summary>
        /// BackGradientStyle, BackSecondaryColor, BorderlineColor and BorderSkin are only stored
        /// here, and OnPaint draws none of them, unlike the library.
        /// </summary>
        public GradientStyle BackGradientStyle { get; set; }
        public Color BackSecondaryColor { get; set; }
        public Color BorderlineColor { get; set; }
        public BorderSkin BorderSkin { get; } = new BorderSkin();
        public ChartColorPalette Palette { get; set; }
        public TextAntiAliasingQuality TextAntiAliasingQuality { get; set; }

        /// <summary>The plotting rectangle: the client area less room for the axis labels and titles.</summary>
        internal RectangleF PlotRectangle => new RectangleF(60, 20, Math.Max(ClientSize.Width - 70, 1), Math.Max(ClientSize.Height - 60, 1));

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>A data point within 5 pixels of (x, y), or of the line leading to it, is hit.</summary>
        public HitTestResult HitTest(int x, int y)
        {
            var result = new HitTestResult();
            if (ChartAreas.Count == 0)
            {
                return result;
            }

            if (PlotRectangle.Contains(x, y))
            {
                result.ChartElementType = ChartElementType.PlottingArea;
            }

            // Every series is tested against the first area's axes, whatever its ChartArea names.
            // The first series and point within reach wins.
            foreach (Series series in Series)
            {
                PointF[] pixels = ToPixels(series);
                for (int i = 0; i < pixels.Length; i++)
                {
                    PointF from = series.ChartType == SeriesChartType.Line && i > 0 ? pixels[i - 1] : pixels[i];
                    if (DistanceToSegment(new PointF(x, y), from, pixels[i]) <= 5)
                    {
                        result.ChartElementType = ChartElementType.DataPoint;
                        result.Series = series;
                        result.PointIndex = i;
                        return result;
                    }
                }
            }

            return result;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (ChartAreas.Count == 0)
            {
                return;
            }

            Graphics g = e.Graphics;
            // Only the first chart area is drawn here, whereas the library draws every area in the
            // collection.
            ChartArea area = ChartAreas[0];
            RectangleF plot = PlotRectangle;
            g.FillRectangle(new SolidBrush(area.BackColor), plot);

            // Five grid lines with their labels on each axis.
            using (var gridPen = new Pen(area.AxisX.MajorGrid.LineColor))
            {
                // There are always five lines at quarter steps of the range, whatever the Interval
                // settings. For example, a range of 0 to 8 gives lines at 0, 2, 4, 6 and 8,
                // whereas the library spaces them by interval.
                for (int i = 0; i <= 4; i++)
                {
                    double xValue = area.AxisX.Minimum + (area.AxisX.Maximum - area.AxisX.Minimum) * i / 4;
                    double yValue = area.AxisY.Minimum + (area.AxisY.Maximum - area.AxisY.Minimum) * i / 4;
                    float px = area.AxisX.ValueToPixel(xValue), py = area.AxisY.ValueToPixel(yValue);
                    g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom);
                    g.DrawLine(gridPen, plot.Left, py, plot.Right, py);
                    g.DrawString(xValue.ToString(area.AxisX.LabelStyle.Format), Font, Brushes.Black, px - 15, plot.Bottom + 2);
                    g.DrawString(yValue.ToString(area.AxisY.LabelStyle.Format), Font, Brushes.Black, 2, py - 7);
                }
            }

            g.DrawRectangle(Pens.Black, plot.X, plot.Y, plot.Width, plot.Height);
            g.DrawString(area.AxisX.Title, Font, Brushes.Black, plot.Left + plot.Width / 2 - 20, plot.Bottom + 18);
            g.DrawString(area.AxisY.Title, Font, Brushes.Black, 2, 0);

            g.SetClip(plot);
            for (int s = 0; s < Series.Count; s++)
            {
                PointF[] pixels = ToPixels(Series[s]);
                using (var pen = new Pen(Colors[s % Colors.Length], Math.Max(Series[s].BorderWidth, 1)))
                {
                    if (Series[s].ChartType == SeriesChartType.Line && pixels.Length > 1)
                    {
                        g.DrawLines(pen, pixels);
                    }

                    foreach (PointF p in pixels)
                    {
                        g.FillEllipse(pen.Brush, p.X - 2, p.Y - 2, 4, 4);
                    }
                }
            }

            // Cursors are always drawn dashed here, ignoring LineDashStyle.
            using (var cursorPen = new Pen(area.CursorX.LineColor) { DashStyle = DashStyle.Dash })
            {
                if (InRange(area.AxisX, area.CursorX.Position))
                {
                    float px = area.AxisX.ValueToPixel(area.CursorX.Position);
                    g.DrawLine(cursorPen, px, plot.Top, px, plot.Bottom);
                }

                if (InRange(area.AxisY, area.CursorY.Position))
                {
                    float py = area.AxisY.ValueToPixel(area.CursorY.Position);
                    g.DrawLine(cursorPen, plot.Left, py, plot.Right, py);
                }
            }

            g.ResetClip();
            // A callout is drawn as a plain box 8 px right of and above its anchor, with no line
            // to it, whatever CalloutStyle says.
            foreach (Annotation callout in Annotations.Where(a => a.Visible && !string.IsNullOrEmpty(a.Text)))
            {
                Axis ax = callout.AxisX ?? area.AxisX, ay = callout.AxisY ?? area.AxisY;
                SizeF size = g.MeasureString(callout.Text, Font);
                var box = new RectangleF(ax.ValueToPixel(callout.AnchorX) + 8, ay.ValueToPixel(callout.AnchorY) - size.Height - 8, size.Width + 6, size.Height + 4);
                g.FillRectangle(new SolidBrush(callout.BackColor), box);
                g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height);
                g.DrawString(callout.Text, Font, Brushes.Black, box.X + 3, box.Y + 2);
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Invalidate();
        }

        private PointF[] ToPixels(Series series)
        {
            Func<double, float> x = ChartAreas[0].AxisX.PixelScale(), y = ChartAreas[0].AxisY.PixelScale();
            return series.Points.Select(p => new PointF(x(p.XValue), y(p.YValues[0]))).ToArray();
        }

        private static bool InRange(Axis axis, double value) => value >= axis.Minimum && value <= axis.Maximum;

        private static double DistanceToSegment(PointF p, PointF a, PointF b)
        {
            double dx = b.X - a.X, dy = b.Y - a.Y, lengthSquared = dx * dx + dy * dy;
            double t = lengthSquared == 0 ? 0 : Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / lengthSquared));
            double cx = a.X + t * dx - p.X, cy = a.Y + t * dy - p.Y;
            return Math.Sqrt(cx * cx + cy * cy);
        }
    }
}
