// Stand-in for DevExpress.Skins.SkinContainer: a registered skin: its name and the colors the
// stand-in controls are drawn with.
using System.Drawing;

namespace DevExpress.Skins
{
    public class SkinContainer
    {
        public SkinContainer(string skinName, Color backColor, Color borderColor, Color buttonColor)
        {
            SkinName = skinName;
            BackColor = backColor;
            BorderColor = borderColor;
            ButtonColor = buttonColor;
        }

        public string SkinName { get; private set; }

        internal Color BackColor { get; private set; }

        internal Color BorderColor { get; private set; }

        internal Color ButtonColor { get; private set; }
    }
}
