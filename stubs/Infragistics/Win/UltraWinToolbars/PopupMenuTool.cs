// Stand-in for Infragistics.Win.UltraWinToolbars.PopupMenuTool: a tool that opens a menu of tools,
// shown as a plain ContextMenuStrip at the mouse; its items are the manager's tools of the keys it
// holds, each with its own caption where it has one (a popup menu among them opens as a sub-menu), and a
// click on one raises the manager's ToolClick.
// The manager's BeforeToolDropdown is raised first, so that a handler can fill the menu.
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

        public ToolsCollection Tools { get; }

        /// <summary>How the menu shows its tools; kept as set.</summary>
        public ToolbarSettings Settings { get; } = new ToolbarSettings();

        public DropDownArrowStyle DropDownArrowStyle { get; set; }

        private ContextMenuStrip menu;

        public void ShowPopup()
        {
            ShowPopup(Control.MousePosition);
        }

        public void ShowPopup(Point location)
        {
            ClosePopup();
            Manager?.OnBeforeToolDropdown(this);
            menu = new ContextMenuStrip();
            AddItems(menu.Items, this);
            menu.Show(location);
        }

        private void AddItems(ToolStripItemCollection items, PopupMenuTool popup)
        {
            foreach (ToolBase item in popup.Tools)
            {
                ToolBase tool = (Manager == null ? null : Manager.RootTool(item.Key)) ?? item;
                if (item.InstanceProps.IsFirstInGroup && items.Count > 0) items.Add(new ToolStripSeparator());
                var menuItem = new ToolStripMenuItem(string.IsNullOrEmpty(item.InstanceProps.Caption) ? tool.SharedProps.Caption : item.InstanceProps.Caption, tool.SharedProps.AppearancesSmall.Appearance.Image as Image)
                {
                    Enabled = tool.SharedProps.Enabled,
                    Visible = tool.SharedProps.Visible
                };
                var subMenu = tool as PopupMenuTool;
                if (subMenu != null && subMenu != popup)
                {
                    AddItems(menuItem.DropDownItems, subMenu);
                }
                else
                {
                    menuItem.Click += (sender, e) => { if (Manager != null) Manager.OnToolClick(tool); };
                }
                items.Add(menuItem);
            }
        }

        public void ClosePopup()
        {
            if (menu == null) return;
            menu.Close();
            menu.Dispose();
            menu = null;
        }

        /// <summary>The checked state of a menu that shows one of its state buttons; kept as set.</summary>
        public bool Checked { get; set; }
    }
}
