// Stand-in for DevExpress.Utils.ToolTipItem: a text line of a super tool tip, with an image.
using System.Drawing;

namespace DevExpress.Utils
{
    public class ToolTipItem
    {
        public ToolTipItem()
        {
            Appearance = new AppearanceObject();
        }

        public string Text { get; set; }

        public Image Image { get; set; }

        public int LeftIndent { get; set; }

        public AppearanceObject Appearance { get; private set; }
    }
}
