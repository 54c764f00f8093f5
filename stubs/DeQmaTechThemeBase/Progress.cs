// Stand-in for the maker's theme library (DeQmaTechThemeBase): progress bars and a busy indicator that show their values.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DeQmaTechThemeBase.ProgressBar
{
    /// <summary>A bar of segments filled from MinimumValue to Value of MaximumValue, with the percentage as text.</summary>
    public class SegmentProgressBar : Control
    {
        public enum Alignment { Left, Center, Right }
        public enum Direction { Right, Left, Up, Down, Horizontal, Vertical }
        public enum GradientOrientation { Horizontal, Vertical }

        double min, max = 100, value;
        readonly ToolTip tip = new ToolTip();

        public SegmentProgressBar()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            Size = new Size(150, 20);
        }

        public double MinimumValue { get { return min; } set { min = value; Invalidate(); } }
        public double MaximumValue { get { return max; } set { max = value; Invalidate(); } }
        public double Value { get { return value; } set { this.value = Math.Max(min, Math.Min(max, value)); Invalidate(); } }

        public Color BorderColor { get; set; } = Color.Gray;
        public BorderStyle BorderStyle { get; set; } = BorderStyle.FixedSingle;
        public Color DarkPercentColor { get; set; } = Color.Black;
        public Color LightPercentColor { get; set; } = Color.White;
        public int GlossOpacity { get; set; }
        public GradientOrientation GradientStyle { get; set; }
        public Direction Orientation { get; set; }
        public Color PrimaryColor { get; set; } = Color.MediumSeaGreen;
        public Color SecondaryColor { get; set; } = Color.MediumSeaGreen;
        public int SegmentGap { get; set; } = 1;
        public int SegmentSize { get; set; }
        public bool ShowGloss { get; set; }
        public bool ShowPercent { get; set; } = true;
        public Alignment TextAlign { get; set; } = Alignment.Center;
        public string ToolTip { get { return tip.GetToolTip(this); } set { tip.SetToolTip(this, value); } }

        /// <summary>The filled share, 0 to 100.</summary>
        int Percent { get { return max > min ? (int)Math.Round((value - min) * 100 / (max - min)) : 0; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var r = ClientRectangle;
            int w = (int)(r.Width * Percent / 100.0);
            if (w > 0)
            {
                var fill = new Rectangle(0, 0, w, r.Height);
                using (var b = new LinearGradientBrush(r, PrimaryColor, SecondaryColor, GradientStyle == GradientOrientation.Vertical ? 90f : 0f))
                    g.FillRectangle(b, fill);
                if (SegmentSize > 0 && SegmentGap > 0)
                    using (var p = new Pen(BackColor, SegmentGap))
                        for (int x = SegmentSize; x < w; x += SegmentSize + SegmentGap) g.DrawLine(p, x, 0, x, r.Height);
            }
            if (BorderStyle != BorderStyle.None)
                using (var p = new Pen(BorderColor)) g.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1);
            if (ShowPercent)
            {
                var flags = TextFormatFlags.VerticalCenter | (TextAlign == Alignment.Left ? TextFormatFlags.Left : TextAlign == Alignment.Right ? TextFormatFlags.Right : TextFormatFlags.HorizontalCenter);
                TextRenderer.DrawText(g, Percent + "%", Font, r, Percent >= 50 ? LightPercentColor : DarkPercentColor, flags);
            }
        }
    }
}

namespace DeQmaTechThemeBase
{
    /// <summary>A thin material progress line from MinimumValue to Value of MaximumValue.</summary>
    public class GoogleMDProgressBar : Control
    {
        int min, max = 100, value;

        public GoogleMDProgressBar()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint, true);
            Size = new Size(150, 6);
        }

        /// <summary>The bar colour, as HTML colour text ("#508ef5").</summary>
        public string BGColor { get; set; } = "#d3d3d3";
        public int MinimumValue { get { return min; } set { min = value; Invalidate(); } }
        public int MaximumValue { get { return max; } set { max = value; Invalidate(); } }
        public int Value { get { return value; } set { this.value = Math.Max(min, Math.Min(max, value)); Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var b = new SolidBrush(BackColor)) e.Graphics.FillRectangle(b, ClientRectangle);
            int w = max > min ? (int)((long)Width * (value - min) / (max - min)) : 0;
            using (var b = new SolidBrush(ColorTranslator.FromHtml(BGColor))) e.Graphics.FillRectangle(b, 0, 0, w, Height);
        }
    }

    /// <summary>A ring progress showing Value of Maximum with the percentage in its middle.</summary>
    public class OProgressBar : Control
    {
        long max = 100, value;

        public OProgressBar()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            Size = new Size(40, 40);
        }

        public long Maximum { get { return max; } set { max = Math.Max(1, value); Invalidate(); } }
        public long Value { get { return value; } set { this.value = Math.Max(0, Math.Min(max, value)); Invalidate(); } }
        public int Thickness { get; set; } = 4;
        public Color ProgressCenterColor { get; set; } = Color.White;
        public Color ProgressInnerBorder { get; set; } = Color.LightGray;
        public Color ProgressOutterBorder { get; set; } = Color.LightGray;
        public Color ProgressThicknessColor { get; set; } = Color.LightGray;
        public Color ProgressValueColor { get; set; } = Color.DodgerBlue;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            int s = Math.Min(Width, Height) - Thickness - 2;
            if (s <= 0) return;
            var r = new Rectangle((Width - s) / 2, (Height - s) / 2, s, s);
            using (var b = new SolidBrush(ProgressCenterColor)) g.FillEllipse(b, r);
            using (var p = new Pen(ProgressThicknessColor, Thickness)) g.DrawEllipse(p, r);
            using (var p = new Pen(ProgressValueColor, Thickness)) g.DrawArc(p, r, -90, 360f * value / max);
            TextRenderer.DrawText(g, (value * 100 / max) + "%", Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }
    }

    /// <summary>A spinner that turns while InAction (Start/Stop).</summary>
    public class TransparentIndicator : Control
    {
        readonly Timer timer = new Timer { Interval = 50 };
        int angle;

        public TransparentIndicator()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            timer.Tick += (s, e) => { angle = (angle + 6 * Math.Max(1, Increment)) % 360; Invalidate(); };
            Size = new Size(80, 80);
        }

        public Color CircleBoardColor { get; set; } = Color.DodgerBlue;
        public int Increment { get; set; } = 1;
        public int SpinnerSize { get; set; } = 80;
        public bool InAction { get { return timer.Enabled; } set { if (value) Start(); else Stop(); } }

        public void Start()
        {
            if (InvokeRequired) { BeginInvoke((Action)Start); return; }
            timer.Start();
        }

        public void Stop()
        {
            if (InvokeRequired) { BeginInvoke((Action)Stop); return; }
            timer.Stop();
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!timer.Enabled) return;
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            int s = Math.Min(SpinnerSize, Math.Min(Width, Height)) - 6;
            if (s <= 0) return;
            using (var p = new Pen(CircleBoardColor, 4))
                g.DrawArc(p, (Width - s) / 2, (Height - s) / 2, s, s, angle, 270);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
