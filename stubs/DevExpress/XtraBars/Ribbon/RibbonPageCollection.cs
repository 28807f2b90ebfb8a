// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPageCollection: the pages of a ribbon or category.
// Adding pages tells the owner, which shows them as tabs.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageCollection : List<RibbonPage>
    {
        internal event EventHandler Changed;

        public void AddRange(RibbonPage[] pages)
        {
            base.AddRange(pages);
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }
    }
}
