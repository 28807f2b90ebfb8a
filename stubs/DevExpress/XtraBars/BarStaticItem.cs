// Stand-in for DevExpress.XtraBars.BarStaticItem: a text shown in the status bar.
using System.Drawing;

namespace DevExpress.XtraBars
{
    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
    }
}
