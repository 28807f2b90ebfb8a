// Stand-in for Infragistics.Win.UltraWinProgressBar.UltraProgressBar: the plain WinForms ProgressBar, with its Text
// (for example "3 / 10") drawn over the bar in its appearance's fore colour.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinProgressBar
{
    public class UltraProgressBar : ProgressBar
    {
        private const int WM_PAINT = 0x000F;

        public Appearance Appearance { get; set; } = new Appearance();

        public override string Text
        {
            get { return base.Text; }
            set
            {
                base.Text = value;
                Invalidate();
            }
        }

        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);
            // Text is drawn verbatim, unlike Infragistics, which replaces codes such as [Percent]
            // with the bar's values.
            if (m.Msg == WM_PAINT && !string.IsNullOrEmpty(Text))
            {
                using (Graphics graphics = CreateGraphics())
                {
                    Color color = Appearance.ForeColor.IsEmpty ? ForeColor : Appearance.ForeColor;
                    TextRenderer.DrawText(graphics, Text, Font, ClientRectangle, color, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                }
            }
        }
    }
}
