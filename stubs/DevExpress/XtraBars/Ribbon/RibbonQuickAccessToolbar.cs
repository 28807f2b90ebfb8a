// Stand-in for DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbar: the item links shown beside the
// application button.

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonQuickAccessToolbar
    {
        public RibbonQuickAccessToolbar()
        {
            ItemLinks = new BarItemLinkCollection();
        }

        public BarItemLinkCollection ItemLinks { get; private set; }
    }
}
