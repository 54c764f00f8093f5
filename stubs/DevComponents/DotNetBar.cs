// Stand-in for DevComponents DotNetBar (DevComponents.DotNetBar, .Controls): styles, panels, progress and bar items on Windows Forms bases.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public enum eButtonColor { Orange, OrangeWithBackground, Blue, BlueWithBackground, Magenta, MagentaWithBackground, Office2007WithBackground, BlueOrb }
    public enum eCheckBoxStyle { CheckBox, RadioButton }
    public enum eCircularProgressType { Line, Dot, Donut, Spoke, Pie }
    public enum eColorSchemePart { None, ItemText, PanelBorder, PanelBackground, PanelText }
    public enum eCornerType { Inherit, Square, Rounded, Diagonal }
    public enum eDotNetBarStyle { OfficeXP, Office2003, VS2005, Office2007, StyleManagerControlled }
    public enum eGradientType { Linear, Radial }
    public enum eOrientation { Horizontal, Vertical }
    public enum eStyleBorderType { None, Solid, Dash, Dot, DashDot, DashDotDot, Double, Etched }
    public enum eStyleTextAlignment { Near, Center, Far }
    public enum eTabItemColor { Default, Blue, Yellow, Green, Orange, Red, Purple, Magenta, CadetBlue, Lemon }

    /// <summary>A colour that can also name a part of the colour scheme; converts to and from Color.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ColorEx
    {
        public Color Color { get; set; } = Color.Empty;
        public eColorSchemePart ColorSchemePart { get; set; }
        public static implicit operator ColorEx(Color c) { return new ColorEx { Color = c }; }
        public static implicit operator Color(ColorEx c) { return c == null ? Color.Empty : c.Color; }
        internal Color Resolve(Color fallback)
        {
            if (!Color.IsEmpty) return Color;
            switch (ColorSchemePart)
            {
                case eColorSchemePart.ItemText: case eColorSchemePart.PanelText: return SystemColors.ControlText;
                case eColorSchemePart.PanelBorder: return SystemColors.ControlDark;
                case eColorSchemePart.PanelBackground: return SystemColors.Control;
                default: return fallback;
            }
        }
    }

    /// <summary>How an element is drawn: colours, borders, corners, font and text alignment.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ElementStyle : Component
    {
        public string Name { get; set; } = "";
        public string Class { get; set; } = "";
        public ColorEx BackColor { get; set; } = new ColorEx();
        public ColorEx BackColor1 { get; set; } = new ColorEx();
        public ColorEx BackColor2 { get; set; } = new ColorEx();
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

        internal Color Back(Color fallback) { return BackColor.Resolve(BackColor1.Resolve(fallback)); }

        internal void PaintBackground(Graphics g, Rectangle r, Color fallbackBack)
        {
            Color c1 = Back(fallbackBack), c2 = BackColor2.Resolve(c1);
            if (r.Width <= 0 || r.Height <= 0) return;
            if (c1 != c2 && c2.A > 0)
                using (var b = new LinearGradientBrush(r, c1, c2, BackColorGradientAngle)) g.FillRectangle(b, r);
            else if (c1.A > 0)
                using (var b = new SolidBrush(c1)) g.FillRectangle(b, r);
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

    /// <summary>Base of the bar items: a component with a name, text, image and sub items.</summary>
    [ToolboxItem(false)]
    public class BaseItem : Component
    {
        public string Name { get; set; } = "";
        public virtual string Text { get; set; } = "";
        public string Tooltip { get; set; } = "";
        public bool GlobalItem { get; set; }
        public SubItemsCollection SubItems { get; } = new SubItemsCollection();
        public event EventHandler Click;
        public void RaiseClick() { Click?.Invoke(this, EventArgs.Empty); }
    }

    public class SubItemsCollection : List<BaseItem>
    {
        public void AddRange(BaseItem[] items) { base.AddRange(items); }
    }

    public class LabelItem : BaseItem { }

    public class ButtonItem : BaseItem
    {
        public Image Image { get; set; }
        public Image ImageLarge { get; set; }
        public bool AutoExpandOnClick { get; set; }
        public eButtonColor ColorTable { get; set; }
        public int SubItemsExpandWidth { get; set; }
    }

    public class ItemContainer : BaseItem
    {
        public int ItemSpacing { get; set; }
        public SingleLineLayout SingleLineLayout { get; } = new SingleLineLayout();
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class SingleLineLayout
    {
        public eOrientation LayoutOrientation { get; set; }
    }

    public class BubbleBarTab : BaseItem
    {
        public eTabItemColor PredefinedColor { get; set; }
    }

    /// <summary>A bar of tabs, each holding buttons; shows the selected tab's buttons and clicks them.</summary>
    public class BubbleBar : Control
    {
        readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true };
        public BubbleBar()
        {
            Controls.Add(buttons);
            TabItems.Changed += (s, e) => Rebuild();
        }
        public bool FadeEffect { get; set; }
        public ImageList TabItemImages { get; } = new ImageList();
        public TabItemsCollection TabItems { get; } = new TabItemsCollection();

        void Rebuild()
        {
            buttons.Controls.Clear();
            var tab = TabItems.Count > 0 ? TabItems[0] : null;
            if (tab == null) return;
            foreach (var it in tab.SubItems)
            {
                var item = it;
                var b = new Button { Text = item.Text, AutoSize = true };
                var bi = item as ButtonItem;
                if (bi != null && bi.Image != null) { b.Image = bi.Image; b.TextImageRelation = TextImageRelation.ImageBeforeText; }
                b.Click += (s, e) => item.RaiseClick();
                buttons.Controls.Add(b);
            }
        }
    }

    public class TabItemsCollection : List<BubbleBarTab>
    {
        internal event EventHandler Changed;
        public new void Add(BubbleBarTab t) { base.Add(t); Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(BubbleBarTab[] t) { base.AddRange(t); Changed?.Invoke(this, EventArgs.Empty); }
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
        public bool DrawTitleBox { get; set; } = true;
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();

        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Style.PaintBackground(e.Graphics, ClientRectangle, Color.Transparent);
            if (!string.IsNullOrEmpty(Text))
                using (var b = new SolidBrush(Style.TextColor.Resolve(ForeColor)))
                using (var f = new StringFormat { Alignment = ElementStyle.ToAlign(Style.TextAlignment), LineAlignment = StringAlignment.Near })
                    e.Graphics.DrawString(Text, Style.Font ?? Font, b, ClientRectangle, f);
        }
    }

    /// <summary>A circular progress control; spins while Visible and IsRunning, or shows Value of Maximum.</summary>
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
