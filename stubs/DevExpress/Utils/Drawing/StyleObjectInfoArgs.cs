// Stand-in for DevExpress.Utils.Drawing.StyleObjectInfoArgs: where and on what a painter draws an
// element.
using System.Drawing;

namespace DevExpress.Utils.Drawing
{
    public class StyleObjectInfoArgs
    {
        public StyleObjectInfoArgs(GraphicsCache cache)
        {
            Cache = cache;
        }

        public GraphicsCache Cache { get; private set; }

        public Rectangle Bounds { get; set; }
    }
}
