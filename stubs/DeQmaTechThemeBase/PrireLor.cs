// Stand-in for the maker's theme library under its other names (PrireLorTechThemeBase, PrireLorTheme, PrireLorListView, PrireLor.Controls): the same controls as DeQmaTechThemeBase.
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace PrireLorTechThemeBase.NumericUpDown
{
    public class RoundedNumericUpDown : DeQmaTechThemeBase.NumericUpDown.RoundedNumericUpDown { }
}

namespace PrireLorTechThemeBase.ProgressBar
{
    public class SegmentProgressBar : DeQmaTechThemeBase.ProgressBar.SegmentProgressBar { }
}

namespace PrireLorListView
{
    public class ListViewEmbeddedControls : DeQmaTechThemeBase.ListView.ListViewEmbeddedControls { }
}

namespace PrireLor.Controls
{
    /// <summary>The top panel of a file browser, holding the archive button and the current-folder label it is given.</summary>
    public class FileBrowserTopPanel : Panel
    {
        public DeQmaTechThemeBase.TextboxButton B_ViewArchiveFile { get; set; }
        public Label L_CurrentFolder { get; set; }
    }
}

namespace PrireLorTheme.Panels
{
    public class MainFolderPanel : Panel { }
}

namespace PrireLorTheme.Buttons
{
    /// <summary>A rounded "load more" button.</summary>
    public class LoadMoreButton : Button
    {
        public Color BackgroundColor { get; set; } = Color.White;
        public int CornerRadius { get; set; } = 10;
        public int Rotation { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(Parent?.BackColor ?? SystemColors.Control);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            int d = System.Math.Max(1, System.Math.Min(CornerRadius * 2, System.Math.Min(Width, Height) - 1));
            using (var path = new GraphicsPath())
            {
                path.AddArc(0, 0, d, d, 180, 90);
                path.AddArc(Width - d - 1, 0, d, d, 270, 90);
                path.AddArc(Width - d - 1, Height - d - 1, d, d, 0, 90);
                path.AddArc(0, Height - d - 1, d, d, 90, 90);
                path.CloseFigure();
                using (var b = new SolidBrush(BackgroundColor)) g.FillPath(b, path);
                using (var p = new Pen(Enabled ? ForeColor : SystemColors.GrayText)) g.DrawPath(p, path);
            }
            TextRenderer.DrawText(g, Text, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }
    }
}

namespace PrireLorTheme.ComboBoxes
{
    /// <summary>A combo box with colours for its left and right parts.</summary>
    public class TSCBox : ComboBox
    {
        public Color LeftForeColor { get { return ForeColor; } set { ForeColor = value; } }
        public Color RightForeColor { get; set; } = Color.Black;
    }
}
