// Stand-in for Infragistics.Win.UltraWinToolbars.PopupMenuTool: a tool that opens a menu of tools,
// shown as a plain ContextMenuStrip at the mouse; its items are the manager's tools of the keys it
// holds, and a click on one raises the manager's ToolClick.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class PopupMenuTool : ToolBase, IPopupItem
    {
        public PopupMenuTool(string key) : base(key)
        {
            Tools = new ToolsCollection();
        }

        /// <summary>Kept as set: how the menu shows its tools.</summary>
        public ToolbarSettings Settings { get; } = new ToolbarSettings();

        public ToolsCollection Tools { get; }

        private ContextMenuStrip menu;

        public void ShowPopup()
        {
            ShowPopup(Control.MousePosition);
        }

        /// <summary>Shows the menu at a point of the screen.</summary>
        public void ShowPopup(Point screenLocation)
        {
            ClosePopup();
            menu = new ContextMenuStrip();
            foreach (ToolBase item in Tools)
            {
                ToolBase tool = (Manager == null ? null : Manager.RootTool(item.Key)) ?? item;
                var menuItem = new ToolStripMenuItem(tool.SharedProps.Caption, tool.SharedProps.AppearancesSmall.Appearance.Image as Image)
                {
                    Enabled = tool.SharedProps.Enabled,
                    Visible = tool.SharedProps.Visible
                };
                menuItem.Click += (sender, e) => { if (Manager != null) Manager.OnToolClick(tool); };
                menu.Items.Add(menuItem);
            }
            menu.Show(screenLocation);
        }

        public void ClosePopup()
        {
            if (menu == null) return;
            menu.Close();
            menu.Dispose();
            menu = null;
        }
    }
}
