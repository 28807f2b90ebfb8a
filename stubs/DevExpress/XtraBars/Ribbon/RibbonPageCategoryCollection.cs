// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPageCategoryCollection: the page categories of a
// ribbon.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageCategoryCollection : List<RibbonPageCategory>
    {
        internal event EventHandler Changed;

        /// <summary>
        /// Only AddRange raises Changed here, while DevExpress also updates the ribbon on Add.
        /// </summary>
        public void AddRange(RibbonPageCategory[] categories)
        {
            base.AddRange(categories);
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }
    }
}
