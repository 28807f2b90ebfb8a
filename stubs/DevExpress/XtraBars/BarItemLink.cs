// Stand-in for DevExpress.XtraBars.BarItemLink: one place where an item is shown; Links is the
// collection it belongs to.

namespace DevExpress.XtraBars
{
    public class BarItemLink
    {
        internal BarItemLink(BarItem item, BarItemLinkCollection links, bool beginGroup)
        {
            Item = item;
            Links = links;
            BeginGroup = beginGroup;
        }

        public BarItem Item { get; private set; }

        public BarItemLinkCollection Links { get; private set; }

        public bool BeginGroup { get; private set; }
    }
}
