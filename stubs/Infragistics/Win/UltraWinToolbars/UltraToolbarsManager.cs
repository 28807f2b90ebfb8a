// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager: the menus and toolbars of a
// form: all its tools (Tools) and the toolbars that place them (Toolbars). The captions, tags and
// tooltips of the tools are kept as set; the toolbars show on the form in its dock areas
// (UltraToolbarsDockArea, on plain ToolStrips), popup menus on a ContextMenuStrip, and a click on a
// tool raises ToolClick with the manager's tool of that key. A popup menu raises BeforeToolDropdown
// before it drops down.
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        public UltraToolbarsManager()
        {
            Tools = new ToolsCollection(this);
            Toolbars = new ToolbarsCollection();
        }

        public UltraToolbarsManager(IContainer container) : this()
        {
            container.Add(this);
        }

        public ToolsCollection Tools { get; }

        public ToolbarsCollection Toolbars { get; }

        public event ToolClickEventHandler ToolClick;

        public event BeforeToolDropdownEventHandler BeforeToolDropdown;

        public OptionSetsCollection OptionSets { get; } = new OptionSetsCollection();

        /// <summary>The images of the tools' small appearances (the designer names them by key).</summary>
        public ImageList ImageListSmall { get; set; }

        public ToolbarStyle Style { get; set; }

        public int DesignerFlags { get; set; }

        public int ShowFullMenusDelay { get; set; }

        public bool UseLargeImagesOnToolbar { get; set; }

        /// <summary>The type of the form or control that holds the dock areas; kept as set.</summary>
        public System.Type DockWithinContainerBaseType { get; set; }

        /// <summary>The form or control whose dock areas show the toolbars.</summary>
        public Control DockWithinContainer { get; set; }

        /// <summary>The manager's own tool of a key (the one whose SharedProps its instances show), or null.</summary>
        internal ToolBase RootTool(string key)
        {
            foreach (ToolBase tool in Tools)
                if (tool.Key == key) return tool;
            return null;
        }

        internal void OnToolClick(ToolBase tool)
        {
            var stateButton = (RootTool(tool.Key) ?? tool) as StateButtonTool;
            if (stateButton != null)
            {
                stateButton.Checked = !stateButton.Checked;
            }

            ToolClick?.Invoke(this, new ToolClickEventArgs(RootTool(tool.Key) ?? tool));
        }

        /// <summary>Drops down the menu of the popup menu tool of a key at a point of the screen.</summary>
        public void ShowPopup(string key, System.Drawing.Point location, Control owner)
        {
            var popup = RootTool(key) as PopupMenuTool;
            popup?.ShowPopup(location);
        }

        internal void OnBeforeToolDropdown(ToolBase tool)
        {
            BeforeToolDropdown?.Invoke(this, new BeforeToolDropdownEventArgs(RootTool(tool.Key) ?? tool));
        }

        void ISupportInitialize.BeginInit()
        {
        }

        /// <summary>Raised when the designer has placed the tools and toolbars, so that the dock areas show them.</summary>
        internal event System.EventHandler Initialized;

        void ISupportInitialize.EndInit()
        {
            Initialized?.Invoke(this, System.EventArgs.Empty);
        }
    }
}
