// Stand-in for the maker's theme library (DeQmaTechThemeBase): switches, check boxes, track bars and the numeric box on Windows Forms bases.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DeQmaTechThemeBase
{
    /// <summary>A clickable on/off switch that keeps Checked.</summary>
    public abstract class SwitchBase : Control
    {
        bool isChecked;
        protected SwitchBase()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint, true);
            Size = new Size(50, 22);
            Cursor = Cursors.Hand;
        }

        public bool Checked
        {
            get { return isChecked; }
            set { isChecked = value; Invalidate(); }
        }

        protected override void OnClick(EventArgs e) { Checked = !Checked; base.OnClick(e); }

        protected void PaintSwitch(Graphics g, Color board, Color track, Color ball, Color text, string label, Font font)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            var r = new Rectangle(0, 0, Width - 1, Height - 1);
            using (var path = Shapes.Rounded(r, Height / 2))
            {
                using (var b = new SolidBrush(track)) g.FillPath(b, path);
                using (var p = new Pen(board)) g.DrawPath(p, path);
            }
            int d = Height - 5;
            var knob = new Rectangle(Checked ? Width - d - 3 : 2, 2, d, d);
            using (var b = new SolidBrush(ball)) g.FillEllipse(b, knob);
            if (!string.IsNullOrEmpty(label))
            {
                var tr = Checked ? new Rectangle(0, 0, knob.X, Height) : new Rectangle(knob.Right, 0, Width - knob.Right, Height);
                TextRenderer.DrawText(g, label, font ?? Font, tr, text, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }
    }

    /// <summary>Shared value logic of the track bars: Value between Minimum and Maximum, set by mouse and keys.</summary>
    [DefaultEvent("ValueChanged")]
    public abstract class TrackBarBase : Control
    {
        int min, max = 100, value;
        protected TrackBarBase()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            Size = new Size(150, 24);
        }

        public event EventHandler ValueChanged;

        public int Minimum { get { return min; } set { min = value; if (max < min) max = min; Value = this.value; Invalidate(); } }
        public int Maximum { get { return max; } set { max = value; if (min > max) min = max; Value = this.value; Invalidate(); } }

        public int Value
        {
            get { return value; }
            set
            {
                int v = Math.Max(min, Math.Min(max, value));
                if (v == this.value) return;
                this.value = v;
                Invalidate();
                OnValueChanged(EventArgs.Empty);
            }
        }

        protected virtual void OnValueChanged(EventArgs e) { ValueChanged?.Invoke(this, e); }
        protected virtual int Step { get { return 1; } }
        protected virtual int Page { get { return Math.Max(1, (max - min) / 10); } }

        protected float Fraction { get { return max == min ? 0 : (float)(value - min) / (max - min); } }

        protected void SetFromX(int x)
        {
            const int pad = 8;
            float f = Math.Max(0, Math.Min(1, (x - pad) / (float)Math.Max(1, Width - 2 * pad)));
            Value = min + (int)Math.Round(f * (max - min));
        }

        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); Focus(); if (e.Button == MouseButtons.Left) SetFromX(e.X); }
        protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); if (e.Button == MouseButtons.Left) SetFromX(e.X); }

        protected override bool IsInputKey(Keys keyData)
        {
            var k = keyData & Keys.KeyCode;
            return k == Keys.Left || k == Keys.Right || k == Keys.Up || k == Keys.Down || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.Left || e.KeyCode == Keys.Down) Value -= Step;
            else if (e.KeyCode == Keys.Right || e.KeyCode == Keys.Up) Value += Step;
            else if (e.KeyCode == Keys.PageDown) Value -= Page;
            else if (e.KeyCode == Keys.PageUp) Value += Page;
        }

        protected void PaintBar(Graphics g, Color bar, Color filled, Color ball, Color ballBorder, string text, Color textColor)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            const int pad = 8;
            int y = Height / 2, x = pad + (int)(Fraction * (Width - 2 * pad));
            using (var p = new Pen(bar, 4)) g.DrawLine(p, pad, y, Width - pad, y);
            using (var p = new Pen(filled, 4)) g.DrawLine(p, pad, y, x, y);
            var k = new Rectangle(x - 7, y - 7, 14, 14);
            using (var b = new SolidBrush(ball)) g.FillEllipse(b, k);
            using (var p = new Pen(ballBorder)) g.DrawEllipse(p, k);
            if (!string.IsNullOrEmpty(text))
                TextRenderer.DrawText(g, text, Font, new Rectangle(0, 0, Width, y - 6), textColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.Bottom);
        }
    }
}

namespace DeQmaTechThemeBase.Toggle
{
    /// <summary>An on/off switch with separate colours for each state.</summary>
    public class ascSwitch : SwitchBase
    {
        public enum ToggleStyleEnum { FlatLook, Glossy, Material }
        public enum ToggleTypeEnum { OnOrOff, YesOrNo, IOrO }

        public ToggleStyleEnum ToggleStyle { get; set; }
        public ToggleTypeEnum ToggleType { get; set; }
        public Color OnBoardColor { get; set; } = Color.DodgerBlue;
        public Color OnToggleUpColor { get; set; } = Color.DodgerBlue;
        public Color OnToggleDownColor { get; set; } = Color.DodgerBlue;
        public Color OnBallUpColor { get; set; } = Color.White;
        public Color OnBallDownColor { get; set; } = Color.White;
        public Color OnTextForeColor { get; set; } = Color.White;
        public Color OffBoardColor { get; set; } = Color.Gray;
        public Color OffToggleUpColor { get; set; } = Color.LightGray;
        public Color OffToggleDownColor { get; set; } = Color.LightGray;
        public Color OffBallUpColor { get; set; } = Color.White;
        public Color OffBallDownColor { get; set; } = Color.White;
        public Color OffTextForeColor { get; set; } = Color.Black;

        string Label
        {
            get
            {
                switch (ToggleType)
                {
                    case ToggleTypeEnum.YesOrNo: return Checked ? "Yes" : "No";
                    case ToggleTypeEnum.IOrO: return Checked ? "I" : "O";
                    default: return Checked ? "On" : "Off";
                }
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Checked) PaintSwitch(e.Graphics, OnBoardColor, OnToggleUpColor, OnBallUpColor, OnTextForeColor, Label, Font);
            else PaintSwitch(e.Graphics, OffBoardColor, OffToggleUpColor, OffBallUpColor, OffTextForeColor, Label, Font);
        }
    }

    /// <summary>An on/off switch with a text for each side.</summary>
    public class ToggleSwitch : SwitchBase
    {
        public string OnText { get; set; } = "";
        public string OffText { get; set; } = "";
        public bool UseVisualStyleBackColor { get; set; }
        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override bool AutoSize { get { return base.AutoSize; } set { base.AutoSize = value; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Checked) PaintSwitch(e.Graphics, Color.DodgerBlue, Color.DodgerBlue, Color.White, Color.White, OnText, Font);
            else PaintSwitch(e.Graphics, Color.Gray, Color.LightGray, Color.White, Color.Black, OffText, Font);
        }
    }

    public class FlatToggle : System.Windows.Forms.CheckBox { }
}

namespace DeQmaTechThemeBase.CheckBox
{
    /// <summary>A check box with its own box and check colours; its CheckedChanged passes only the sender.</summary>
    public class ascCheckBox : System.Windows.Forms.CheckBox
    {
        public delegate void CheckedChangedEventHandler(object sender);
        public new event CheckedChangedEventHandler CheckedChanged;

        protected override void OnCheckedChanged(System.EventArgs e)
        {
            base.OnCheckedChanged(e);
            CheckedChanged?.Invoke(this);
        }

        public Color CheckboxBoardColor { get; set; } = Color.Gray;
        public Color CheckColor { get; set; } = Color.DodgerBlue;
    }
}

namespace DeQmaTechThemeBase
{
    /// <summary>A flat check box; EnabledCalc enables it, and the unEnabled colours apply while disabled.</summary>
    public class RoundFlatCheckbox : System.Windows.Forms.CheckBox
    {
        public Color CheckboxBackgroundColor { get; set; } = Color.White;
        public Color CheckboxBoardColor { get; set; } = Color.Gray;
        /// <summary>The check mark picture as the resource file stores it (text).</summary>
        public string CheckImage { get; set; } = "";
        public string unEnabledCheckImage { get; set; } = "";
        public Color TextForeColor { get { return ForeColor; } set { ForeColor = value; } }
        public Color unEnabledCheckboxBackgroundColor { get; set; } = Color.WhiteSmoke;
        public Color unEnabledCheckboxBoardColor { get; set; } = Color.LightGray;
        public Color unEnabledTextForeColor { get; set; } = Color.Gray;
        public bool EnabledCalc { get { return Enabled; } set { Enabled = value; } }
    }
}

namespace DeQmaTechThemeBase.TrackBar
{
    /// <summary>A flat track bar that can show its value (divided by ValueDivison) above the ball.</summary>
    public class FlatTrackBar : TrackBarBase
    {
        public enum ValueDivisor { By1 = 1, By10 = 10, By100 = 100, By1000 = 1000 }

        public ValueDivisor ValueDivison { get; set; } = ValueDivisor.By1;
        public bool ValueShowString { get; set; }
        public float ValueToSet { get { return Value / (float)ValueDivison; } set { Value = (int)Math.Round(value * (float)ValueDivison); } }
        public bool JumpToMouse { get; set; }
        public bool ShowFilledTrackLine { get; set; } = true;
        public Color BallBorderColor { get; set; } = Color.Gray;
        public Color BallDownColor { get; set; } = Color.White;
        public Color BallUpColor { get; set; } = Color.White;
        public Color BarColor { get; set; } = Color.LightGray;
        public Color FilledTrackColour { get; set; } = Color.DodgerBlue;
        public Color FilledTrackLineColor { get; set; } = Color.DodgerBlue;
        public Color ValueColor { get; set; } = Color.Black;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            PaintBar(e.Graphics, BarColor, ShowFilledTrackLine ? FilledTrackColour : BarColor, BallUpColor, BallBorderColor, ValueShowString ? ValueToSet.ToString() : null, ValueColor);
        }
    }

    /// <summary>A coloured track bar.</summary>
    public class ColoredTrackbar : TrackBarBase
    {
        public uint LargeChange { get; set; } = 5;
        public uint SmallChange { get; set; } = 1;
        protected override int Step { get { return (int)SmallChange; } }
        protected override int Page { get { return (int)LargeChange; } }
        public Color BarInnerColor { get; set; } = Color.LightGray;
        public Color BarOuterColor { get; set; } = Color.Gray;
        public Color BarPenColor { get; set; } = Color.Gray;
        public Color ElapsedInnerColor { get; set; } = Color.DodgerBlue;
        public Color ElapsedOuterColor { get; set; } = Color.DodgerBlue;
        public Size BorderRoundRectSize { get; set; } = new Size(8, 8);
        public Size ThumbRoundRectSize { get; set; } = new Size(8, 8);

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            PaintBar(e.Graphics, BarInnerColor, ElapsedInnerColor, Color.White, BarPenColor, null, ForeColor);
        }
    }
}

namespace DeQmaTechThemeBase.NumericUpDown
{
    /// <summary>A rounded numeric box holding a Windows Forms NumericUpDown; Value, Minimum and Maximum are Long.</summary>
    public class RoundedNumericUpDown : UserControl
    {
        public enum _TextAlignment { Left, Center, Right }

        readonly System.Windows.Forms.NumericUpDown box = new System.Windows.Forms.NumericUpDown { BorderStyle = System.Windows.Forms.BorderStyle.None, Dock = DockStyle.Fill, Maximum = long.MaxValue, Minimum = long.MinValue };
        _TextAlignment align;

        public RoundedNumericUpDown()
        {
            Padding = new Padding(4);
            Controls.Add(box);
            box.Minimum = 0; box.Maximum = 100;
            Size = new Size(80, 28);
        }

        public long Value { get { return (long)box.Value; } set { box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, value)); } }
        public long Minimum { get { return (long)box.Minimum; } set { box.Minimum = value; } }
        public long Maximum { get { return (long)box.Maximum; } set { box.Maximum = value; } }

        public _TextAlignment TextAlignment
        {
            get { return align; }
            set { align = value; box.TextAlign = value == _TextAlignment.Center ? HorizontalAlignment.Center : value == _TextAlignment.Right ? HorizontalAlignment.Right : HorizontalAlignment.Left; }
        }

        public Color BackgroundColor { get { return box.BackColor; } set { box.BackColor = value; } }
        public Color TextColor { get { return box.ForeColor; } set { box.ForeColor = value; } }
        public Color BorderColor { get; set; } = Color.Gray;
        public Color UpBackColor { get; set; } = Color.White;
        public Color DownBackColor { get; set; } = Color.White;
        public Color UpDownBoardColor { get; set; } = Color.Gray;
        public Color UpDownLineColor { get; set; } = Color.Gray;
        public override Font Font { get { return base.Font; } set { base.Font = value; box.Font = value; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var p = new Pen(BorderColor)) e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1);
        }
    }
}
