// Stand-in for Infragistics.Win.UltraWinStatusBar.UltraStatusBar: the status bar along the bottom of a form, which
// shows its panels (drawn as plain text), or its Text when it has no panels.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusBar : Control, System.ComponentModel.ISupportInitialize
    {
        public UltraStatusBar()
        {
            Panels = new StatusPanelsCollection(this);
            Dock = DockStyle.Bottom;
            Height = 23;
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        public StatusPanelsCollection Panels { get; }

        /// <summary>The designer's batch initialization: nothing is deferred.</summary>
        public void BeginInit() { }

        public void EndInit() { }

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var bounds = ClientRectangle;
            for (int i = Panels.Count - 1; i >= 0; i--)
            {
                string text = Panels[i].ShownText;
                int width = TextRenderer.MeasureText(text, Font).Width + 8;
                var panel = new Rectangle(bounds.Right - width, bounds.Top, width, bounds.Height);
                TextRenderer.DrawText(e.Graphics, text, Font, panel, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter);
                e.Graphics.DrawLine(SystemPens.ControlDark, panel.Left, panel.Top + 2, panel.Left, panel.Bottom - 2);
                bounds.Width -= width;
            }
            if (Panels.Count == 0)
                TextRenderer.DrawText(e.Graphics, Text, Font, bounds, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
        }
        /// <summary>Kept as set.</summary>
        public object ImageList { get; set; }
    }
}
