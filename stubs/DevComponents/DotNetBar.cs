// Stand-in for DevComponents DotNetBar (DevComponents.DotNetBar, .Controls): styles, panels and progress on Windows Forms bases.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public enum eCheckBoxStyle { RadioButton }
    public enum eCircularProgressType { Donut }
    public enum eCornerType { Square, Rounded }
    public enum eDotNetBarStyle { OfficeXP, Office2007 }
    public enum eGradientType { Linear }
    public enum eStyleBorderType { None, Solid }
    public enum eStyleTextAlignment { Near, Center, Far }

    /// <summary>A colour of an element style; converts from Color.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ColorEx
    {
        public Color Color { get; set; } = Color.Empty;
        public static implicit operator ColorEx(Color c) { return new ColorEx { Color = c }; }
        internal Color Resolve(Color fallback) { return Color.IsEmpty ? fallback : Color; }
    }

    /// <summary>How an element is drawn: colours, borders, corners, font and text alignment.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ElementStyle : Component
    {
        public string Name { get; set; } = "";
        public string Class { get; set; } = "";
        public ColorEx BorderColor { get; set; } = new ColorEx();
        public ColorEx TextColor { get; set; } = new ColorEx();
        public int BackColorGradientAngle { get; set; }
        public eGradientType BackColorGradientType { get; set; }
        public StringAlignment Alignment { get; set; }
        public eStyleBorderType BorderTop { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public int BorderTopWidth { get; set; }
        public int BorderBottomWidth { get; set; }
        public int BorderLeftWidth { get; set; }
        public int BorderRightWidth { get; set; }
        public int CornerDiameter { get; set; }
        public eCornerType CornerType { get; set; }
        public eStyleTextAlignment TextAlignment { get; set; }
        public eStyleTextAlignment TextLineAlignment { get; set; }
        public Font Font { get; set; }

        /// <summary>
        /// Draws a single rectangle, in the widest of the four side widths, whenever any side's
        /// type is not None, and ignores CornerType and CornerDiameter; DotNetBar draws each side
        /// with its own type and width and rounds the corners when CornerType is Rounded.
        /// </summary>
        internal void PaintBorder(Graphics g, Rectangle r)
        {
            var bc = BorderColor.Resolve(Color.Empty);
            int w = Math.Max(Math.Max(BorderTopWidth, BorderBottomWidth), Math.Max(BorderLeftWidth, BorderRightWidth));
            if (!bc.IsEmpty && w > 0 && (BorderTop | BorderBottom | BorderLeft | BorderRight) != eStyleBorderType.None)
                using (var p = new Pen(bc, w)) g.DrawRectangle(p, r.X, r.Y, r.Width - w, r.Height - w);
        }

        internal static StringAlignment ToAlign(eStyleTextAlignment a)
        {
            return a == eStyleTextAlignment.Center ? StringAlignment.Center : a == eStyleTextAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
        }
    }
}

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>A panel drawn with an element style and its text as a title.</summary>
    public class GroupPanel : Panel
    {
        public GroupPanel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }
        public Color CanvasColor { get; set; } = SystemColors.Control;
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        /// <summary>
        /// DrawTitleBox is stored but OnPaint never reads it here, whereas DotNetBar's GroupPanel
        /// draws its title box only when it is true.
        /// </summary>
        public bool DrawTitleBox { get; set; } = true;
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Style.PaintBorder(e.Graphics, ClientRectangle);
            if (!string.IsNullOrEmpty(Text))
                using (var b = new SolidBrush(Style.TextColor.Resolve(ForeColor)))
                using (var f = new StringFormat { Alignment = ElementStyle.ToAlign(Style.TextAlignment), LineAlignment = StringAlignment.Near })
                    e.Graphics.DrawString(Text, Style.Font ?? Font, b, ClientRectangle, f);
        }
    }

    /// <summary>A circular progress control; spins while Visible.</summary>
    public class CircularProgress : Control
    {
        readonly Timer timer = new Timer { Interval = 100 };
        int angle;
        public CircularProgress()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
            timer.Tick += (s, e) => { angle = (angle + 30) % 360; Invalidate(); };
        }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// ProgressBarType is not read: this stub draws the same turning arc whatever its value,
        /// while DotNetBar draws each progress type in its own shape.
        /// </summary>
        public eCircularProgressType ProgressBarType { get; set; }
        public Color ProgressColor { get; set; } = Color.DarkSlateGray;
        public eDotNetBarStyle Style { get; set; }
        public bool IsRunning
        {
            get { return timer.Enabled; }
            set { timer.Enabled = value; Invalidate(); }
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            IsRunning = Visible;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            int s = Math.Min(Width, Height) - 4;
            if (s <= 0) return;
            var r = new Rectangle((Width - s) / 2, (Height - s) / 2, s, s);
            using (var p = new Pen(ProgressColor, Math.Max(2, s / 6)))
            {
                if (IsRunning) g.DrawArc(p, r, angle, 270);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
