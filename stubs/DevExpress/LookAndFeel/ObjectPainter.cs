// Stand-in for DevExpress.Utils.Drawing.ObjectPainter as handed out by a look and feel's painters:
// draws one kind of element (group panel, border, button) in the colors of the current skin.
using System.Drawing;
using DevExpress.Utils.Drawing;

namespace DevExpress.LookAndFeel
{
    public class ObjectPainter
    {
        private readonly UserLookAndFeel lookAndFeel;
        private readonly int kind;

        internal ObjectPainter(UserLookAndFeel lookAndFeel, int kind)
        {
            this.lookAndFeel = lookAndFeel;
            this.kind = kind;
        }

        public void DrawObject(StyleObjectInfoArgs info)
        {
            Graphics g = info.Cache.Graphics;
            Skins.SkinContainer skin = lookAndFeel.Skin;
            Rectangle r = info.Bounds;
            switch (kind)
            {
                case 0:
                    using (Brush b = new SolidBrush(skin.BackColor)) g.FillRectangle(b, r);
                    break;
                case 1:
                    using (Pen p = new Pen(skin.BorderColor)) g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
                    break;
                default:
                    using (Brush b = new SolidBrush(skin.ButtonColor)) g.FillRectangle(b, r);
                    using (Pen p = new Pen(skin.BorderColor)) g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
                    break;
            }
        }
    }
}
