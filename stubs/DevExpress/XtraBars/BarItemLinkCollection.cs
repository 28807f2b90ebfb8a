// Stand-in for DevExpress.XtraBars.BarItemLinkCollection: the links of a group, menu or bar, in order.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars
{
    public class BarItemLinkCollection : List<BarItemLink>
    {
        /// <summary>Raised when links are added or removed.</summary>
        internal event EventHandler Changed;

        public BarItemLink Add(BarItem item)
        {
            return Add(item, false, null);
        }

        public BarItemLink Add(BarItem item, string keyTip)
        {
            return Add(item, false, keyTip);
        }

        /// <summary>
        /// The key tip is dropped in this stub; DevExpress keeps it as the new link's key tip.
        /// </summary>
        public BarItemLink Add(BarItem item, bool beginGroup, string keyTip)
        {
            BarItemLink link = new BarItemLink(item, this, beginGroup);
            base.Add(link);
            OnChanged();
            return link;
        }

        public new void Clear()
        {
            base.Clear();
            OnChanged();
        }

        private void OnChanged()
        {
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }
    }
}
