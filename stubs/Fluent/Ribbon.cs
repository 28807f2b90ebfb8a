// Stand-in for Fluent's ribbon and its tabs, groups and application menu, on the framework's ribbon: the tabs are
// the ribbon's items, the groups a tab's items.
using System.Collections;

namespace Fluent
{
    public class Ribbon : System.Windows.Controls.Ribbon.Ribbon
    {
        public IEnumerable Tabs => Items;

        public System.Windows.Controls.Ribbon.RibbonApplicationMenu Menu => ApplicationMenu;
    }

    public class ApplicationMenu : System.Windows.Controls.Ribbon.RibbonApplicationMenu, IKeyTipedControl
    {
    }

    public class RibbonTabItem : System.Windows.Controls.Ribbon.RibbonTab, IKeyTipedControl, IHeaderedControl
    {
        public IEnumerable Groups => Items;
    }

    public class RibbonGroupBox : System.Windows.Controls.Ribbon.RibbonGroup, IHeaderedControl
    {
    }
}
