// Stand-in for the maker's theme library (DeQmaTechThemeBase): text boxes (rounded, with a button, material style) holding a Windows Forms TextBox.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DeQmaTechThemeBase
{
    /// <summary>A bordered box around a real TextBox: Text, key and text events come from the inner box; a watermark shows while it is empty.</summary>
    [DefaultEvent("TextChanged")]
    public class TextBoxHost : UserControl
    {
        protected readonly System.Windows.Forms.TextBox Box = new System.Windows.Forms.TextBox { BorderStyle = System.Windows.Forms.BorderStyle.None };
        readonly ToolTip tip = new ToolTip();
        string waterMark = "";
        protected Color BorderNow = Color.Gray;

        public TextBoxHost()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            Padding = new Padding(6, 4, 6, 4);
            Box.Dock = DockStyle.Fill;
            Controls.Add(Box);
            Box.TextChanged += (s, e) => { OnTextChanged(e); Invalidate(true); };
            Box.KeyDown += (s, e) => OnKeyDown(e);
            Box.KeyUp += (s, e) => OnKeyUp(e);
            Box.KeyPress += (s, e) => OnKeyPress(e);
            Box.GotFocus += (s, e) => { UpdateBorder(); Box.Invalidate(); };
            Box.LostFocus += (s, e) => { UpdateBorder(); Box.Invalidate(); };
            Size = new Size(150, 28);
            UpdateBorder();
        }

        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return Box.Text; } set { Box.Text = value; } }

        public override Font Font { get { return base.Font; } set { base.Font = value; Box.Font = value; } }
        public override Color ForeColor { get { return base.ForeColor; } set { base.ForeColor = value; Box.ForeColor = value; } }

        public int MaxLength { get { return Box.MaxLength; } set { Box.MaxLength = value; } }
        public bool MultiLine { get { return Box.Multiline; } set { Box.Multiline = value; } }
        public bool ReadOnly { get { return Box.ReadOnly; } set { Box.ReadOnly = value; } }
        public bool UseSystemPasswordChar { get { return Box.UseSystemPasswordChar; } set { Box.UseSystemPasswordChar = value; } }
        public HorizontalAlignment TextAlign { get { return Box.TextAlign; } set { Box.TextAlign = value; } }
        public string WaterMarkText { get { return waterMark; } set { waterMark = value ?? ""; Invalidate(true); } }
        public Color WaterMarkColor { get; set; } = Color.Gray;
        public string ToolTipTextbox { get { return tip.GetToolTip(Box); } set { tip.SetToolTip(Box, value); } }
        public AutoCompleteStringCollection AutoCompleteCustomSource { get { return Box.AutoCompleteCustomSource; } set { Box.AutoCompleteCustomSource = value; } }
        public AutoCompleteMode AutoCompleteMode { get { return Box.AutoCompleteMode; } set { Box.AutoCompleteMode = value; } }
        public AutoCompleteSource AutoCompleteSource { get { return Box.AutoCompleteSource; } set { Box.AutoCompleteSource = value; } }

        /// <summary>Enables or disables the box (and its border colours).</summary>
        public bool EnabledCalc { get { return Enabled; } set { Enabled = value; UpdateBorder(); } }

        public Color FocusedBoardColor { get; set; } = Color.DodgerBlue;
        public Color unFocusedBoardColor { get; set; } = Color.Gray;
        public Color unEnabledBoardColor { get; set; } = Color.LightGray;
        public Color unEnabledTextForeColor { get; set; } = Color.Gray;

        protected ToolTip Tip { get { return tip; } }

        protected virtual void UpdateBorder()
        {
            BorderNow = !Enabled ? unEnabledBoardColor : Box.Focused ? FocusedBoardColor : unFocusedBoardColor;
            Invalidate();
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            Box.ForeColor = Enabled ? ForeColor : unEnabledTextForeColor;
            UpdateBorder();
        }

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Box.Focus(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var p = new Pen(BorderNow)) e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1);
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            base.OnPaintBackground(e);
            if (Box.Text.Length == 0 && !Box.Focused && waterMark.Length > 0)
                TextRenderer.DrawText(e.Graphics, waterMark, Font, Box.Bounds, WaterMarkColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
        }
    }

    /// <summary>A rounded text box.</summary>
    public class RoundedTextbox : TextBoxHost { }

    /// <summary>A text box with a button at its right; a click on the button raises BTNButtonClicked.</summary>
    public class TextboxButton : TextBoxHost
    {
        readonly System.Windows.Forms.Button button = new System.Windows.Forms.Button { Dock = DockStyle.Right, Width = 28, FlatStyle = FlatStyle.Flat, TabStop = false };
        Image filled, unFilled, hover;

        public TextboxButton()
        {
            Controls.Add(button);
            button.FlatAppearance.BorderSize = 0;
            button.Click += (s, e) => OnBTNButtonClicked(EventArgs.Empty);
            button.MouseEnter += (s, e) => { if (hover != null) button.Image = hover; };
            button.MouseLeave += (s, e) => ShowImage();
            Box.TextChanged += (s, e) => ShowImage();
        }

        public event EventHandler BTNButtonClicked;

        protected virtual void OnBTNButtonClicked(EventArgs e) { BTNButtonClicked?.Invoke(this, e); }

        /// <summary>Clicks the button, as the user would.</summary>
        public void PerformButtonClick() { button.PerformClick(); }

        void ShowImage() { button.Image = Box.Text.Length > 0 ? filled ?? unFilled : unFilled ?? filled; }

        public Image FilledButtonImage { get { return filled; } set { filled = value; ShowImage(); } }
        public Image UnFilledButtonImage { get { return unFilled; } set { unFilled = value; ShowImage(); } }
        public Image HoverButtonImage { get { return hover; } set { hover = value; } }
        public bool ButtonVisible { get { return button.Visible; } set { button.Visible = value; } }
        public Color ButtonBorderColor { get { return button.FlatAppearance.BorderColor; } set { button.FlatAppearance.BorderColor = value; } }
        public int ButtonBorderSize { get { return button.FlatAppearance.BorderSize; } set { button.FlatAppearance.BorderSize = value; } }
        public Color ButtonMouseDownBackColor { get { return button.FlatAppearance.MouseDownBackColor; } set { button.FlatAppearance.MouseDownBackColor = value; } }
        public Color ButtonMouseOverBackColor { get { return button.FlatAppearance.MouseOverBackColor; } set { button.FlatAppearance.MouseOverBackColor = value; } }
        public string ToolTipButton { get { return Tip.GetToolTip(button); } set { Tip.SetToolTip(button, value); } }
    }

    /// <summary>A flat text box with a coloured underline.</summary>
    public class GoogleMDTextBox : TextBoxHost
    {
        /// <summary>The underline colour while focused, as HTML colour text ("#508ef5").</summary>
        public string FocusedColor { get { return ColorTranslator.ToHtml(FocusedBoardColor); } set { FocusedBoardColor = ColorTranslator.FromHtml(value); } }
        /// <summary>The text colour, as HTML colour text.</summary>
        public string FontColor { get { return ColorTranslator.ToHtml(ForeColor); } set { ForeColor = ColorTranslator.FromHtml(value); } }
        public bool IsEnabled { get { return EnabledCalc; } set { EnabledCalc = value; } }
        public HorizontalAlignment TextAlignment { get { return TextAlign; } set { TextAlign = value; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var p = new Pen(BorderNow, 2)) e.Graphics.DrawLine(p, 0, Height - 1, Width, Height - 1);
        }
    }
}
