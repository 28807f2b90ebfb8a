// Stand-in for DevExpress.XtraBars.Ribbon.ApplicationMenu: the menu under the ribbon's application
// button.
using System.ComponentModel;

namespace DevExpress.XtraBars.Ribbon
{
    public class ApplicationMenu : Component, ISupportInitialize
    {
        public ApplicationMenu(IContainer container)
        {
            ItemLinks = new BarItemLinkCollection();
            if (container != null)
            {
                container.Add(this);
            }
        }

        public BarItemLinkCollection ItemLinks { get; private set; }

        public string Name { get; set; }

        public RibbonControl Ribbon { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
