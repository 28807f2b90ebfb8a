// Stand-in for DevExpress.Utils.AppearanceObject: the font and image a part of a control is drawn
// with, and which of them to use.
using System.Drawing;

namespace DevExpress.Utils
{
    public class AppearanceObject
    {
        public AppearanceObject()
        {
            Options = new AppearanceOptions();
        }

        public Font Font { get; set; }

        public Image Image { get; set; }

        public AppearanceOptions Options { get; private set; }
    }
}
