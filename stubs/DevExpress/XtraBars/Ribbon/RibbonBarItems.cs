// Stand-in for DevExpress.XtraBars.Ribbon.RibbonBarItems: every item of a ribbon; adding items lets
// the ribbon follow their changes and shortcuts.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonBarItems : List<BarItem>
    {
        internal event EventHandler Changed;

        public void AddRange(BarItem[] items)
        {
            base.AddRange(items);
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }
    }
}
