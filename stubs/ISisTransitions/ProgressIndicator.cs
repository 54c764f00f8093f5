// Stand-in for the maker's spinner control (ISisTransitions.ProgressIndicator, also named ISM.ProgressIndicator): a ring of circles that turns while started.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace ISisTransitions
{
    public enum ProgressIndicatorStyles { Style3 }

    public class ProgressIndicator : Control
    {
        readonly Timer timer = new Timer { Interval = 80 };
        int step;
        const int Circles = 8;

        public ProgressIndicator()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
            Size = new Size(40, 40);
            timer.Tick += (s, e) => { step = (step + 1) % Circles; Invalidate(); };
        }

        public Color CircleColor { get; set; } = Color.FromArgb(0, 120, 215);
        public Color BorderColor { get; set; } = Color.Transparent;
        public bool AllowTransparency { get; set; }
        public ProgressIndicatorStyles ProgressIndicatorStyle { get; set; }
        /// <summary>A percentage drawn in the middle when above zero.</summary>
        public float Percentage { get; set; }

        /// <summary>Starts turning and shows the control.</summary>
        public void Start()
        {
            if (InvokeRequired) { BeginInvoke((Action)Start); return; }
            timer.Start();
            Invalidate();
        }

        /// <summary>Stops turning.</summary>
        public void Stop()
        {
            if (InvokeRequired) { BeginInvoke((Action)Stop); return; }
            timer.Stop();
            step = 0;
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            float size = Math.Min(Width, Height), dot = size / 6f, r = size / 2f - dot / 2f - 1;
            var c = new PointF(Width / 2f, Height / 2f);
            for (int i = 0; i < Circles; i++)
            {
                double a = 2 * Math.PI * i / Circles;
                int alpha = timer.Enabled ? 40 + 215 * ((i - step + Circles) % Circles) / (Circles - 1) : 60;
                using (var b = new SolidBrush(Color.FromArgb(alpha, CircleColor)))
                    g.FillEllipse(b, c.X + r * (float)Math.Cos(a) - dot / 2, c.Y + r * (float)Math.Sin(a) - dot / 2, dot, dot);
                if (BorderColor.A > 0)
                    using (var p = new Pen(BorderColor))
                        g.DrawEllipse(p, c.X + r * (float)Math.Cos(a) - dot / 2, c.Y + r * (float)Math.Sin(a) - dot / 2, dot, dot);
            }
            if (Percentage > 0)
                TextRenderer.DrawText(g, ((int)Percentage) + "%", Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }
}

namespace ISM
{
    public class ProgressIndicator : ISisTransitions.ProgressIndicator { }
}
