// Stand-in for the maker's theme library (DeQmaTechThemeBase, also named PrireLorTechThemeBase/PrireLorListView): form helpers (drag, fade).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DeQmaTechThemeBase
{
    /// <summary>Lets a control (a title bar) move its form with the mouse; a double click can maximise the form.</summary>
    public class DragControl : Component
    {
        Control target;
        Point grab;
        bool dragging;

        public bool MaximiseOnDoubleClick { get; set; }

        public Control TargetControl
        {
            get { return target; }
            set
            {
                if (target != null)
                {
                    target.MouseDown -= Down; target.MouseMove -= Move; target.MouseUp -= Up; target.DoubleClick -= Double;
                }
                target = value;
                if (target != null)
                {
                    target.MouseDown += Down; target.MouseMove += Move; target.MouseUp += Up; target.DoubleClick += Double;
                }
            }
        }

        void Down(object s, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;
            dragging = true;
            grab = Control.MousePosition;
        }

        void Move(object s, MouseEventArgs e)
        {
            var form = target?.FindForm();
            if (!dragging || form == null || form.WindowState == FormWindowState.Maximized) return;
            var now = Control.MousePosition;
            form.Location = new Point(form.Left + now.X - grab.X, form.Top + now.Y - grab.Y);
            grab = now;
        }

        void Up(object s, MouseEventArgs e) { dragging = false; }

        void Double(object s, EventArgs e)
        {
            var form = target?.FindForm();
            if (!MaximiseOnDoubleClick || form == null) return;
            form.WindowState = form.WindowState == FormWindowState.Maximized ? FormWindowState.Normal : FormWindowState.Maximized;
        }
    }
}

namespace DeQmaTechThemeBase.Components
{
    /// <summary>Fades a form in by raising its Opacity.</summary>
    public static class FormFadeTransition
    {
        public enum FadeSpeedEnum { Slow, Normal, Fast }

        public static void fadeIn(Form form, FadeSpeedEnum speed)
        {
            double step = speed == FadeSpeedEnum.Slow ? 0.05 : speed == FadeSpeedEnum.Fast ? 0.2 : 0.1;
            form.Opacity = 0;
            var t = new Timer { Interval = 20 };
            t.Tick += (s, e) =>
            {
                if (form.IsDisposed || form.Opacity >= 1) { form.Opacity = 1; t.Dispose(); return; }
                form.Opacity = Math.Min(1, form.Opacity + step);
            };
            t.Start();
        }
    }
}
