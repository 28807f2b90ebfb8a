// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPageGroup: a captioned group of item links on a
// ribbon page.
using System.ComponentModel;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroup : Component
    {
        public RibbonPageGroup()
        {
            ItemLinks = new BarItemLinkCollection();
        }

        public string Text { get; set; }

        public string Name { get; set; }

        public bool ShowCaptionButton { get; set; }

        public BarItemLinkCollection ItemLinks { get; private set; }
    }
}
