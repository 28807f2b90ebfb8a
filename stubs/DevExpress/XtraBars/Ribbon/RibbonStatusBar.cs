// Stand-in for DevExpress.XtraBars.Ribbon.RibbonStatusBar: the status bar under a ribbon form, showing
// the captions of its item links as they change.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonStatusBar : StatusStrip
    {
        public RibbonStatusBar()
        {
            ItemLinks = new BarItemLinkCollection();
            ItemLinks.Changed += (sender, e) => Rebuild();
            Dock = DockStyle.Bottom;
        }

        public BarItemLinkCollection ItemLinks { get; private set; }

        public RibbonControl Ribbon { get; set; }

        private void Rebuild()
        {
            Items.Clear();
            foreach (BarItemLink link in ItemLinks)
            {
                BarItem item = link.Item;
                ToolStripStatusLabel label = new ToolStripStatusLabel(item.Caption) { Spring = true, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
                item.Changed += (sender, e) => label.Text = item.Caption;
                Items.Add(label);
            }
        }
    }
}
