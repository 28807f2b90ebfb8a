// Stand-in for DevExpress.XtraBars.PopupMenu: a menu of item links shown at a point (context menus,
// drop-downs); choosing an entry runs its item through that link.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;

namespace DevExpress.XtraBars
{
    public class PopupMenu : Component, ISupportInitialize
    {
        public PopupMenu(IContainer container)
        {
            ItemLinks = new BarItemLinkCollection();
            if (container != null)
            {
                container.Add(this);
            }
        }

        public BarItemLinkCollection ItemLinks { get; private set; }

        public string Name { get; set; }

        public MenuDrawMode MenuDrawMode { get; set; }

        public RibbonControl Ribbon { get; set; }

        public void AddItem(BarItem item)
        {
            ItemLinks.Add(item);
        }

        public void ClearLinks()
        {
            ItemLinks.Clear();
        }

        /// <summary>
        /// Shows the menu at a point on the screen.
        /// </summary>
        public void ShowPopup(Point screenPoint)
        {
            CreateMenu(ItemLinks).Show(screenPoint);
        }

        /// <summary>
        /// A context menu with an entry per link, enabled as its item is.
        /// </summary>
        internal static ContextMenuStrip CreateMenu(BarItemLinkCollection links)
        {
            ContextMenuStrip menu = new ContextMenuStrip();
            foreach (BarItemLink link in links)
            {
                BarItemLink current = link;
                if (link.BeginGroup && menu.Items.Count > 0)
                {
                    menu.Items.Add(new ToolStripSeparator());
                }
                ToolStripItem entry = menu.Items.Add(link.Item.Caption, null, (sender, e) => current.Item.PerformClick(current));
                entry.Enabled = link.Item.Enabled;
                entry.ToolTipText = link.Item.ToolTipText;
            }
            return menu;
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
