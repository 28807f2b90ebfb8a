// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPageGroupCollection: the groups of a page.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroupCollection : List<RibbonPageGroup>
    {
    }
}
