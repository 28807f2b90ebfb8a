// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager: the menus and toolbars of a
// form: all its tools (Tools) and the toolbars that place them (Toolbars). The captions, tags and
// tooltips of the tools are kept as set; the toolbars show on the form in its dock areas
// (UltraToolbarsDockArea, on plain ToolStrips), popup menus on a ContextMenuStrip, and a click on a
// tool raises ToolClick with the manager's tool of that key.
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

        public event BeforeDisplayCustomizeDialogEventHandler BeforeDisplayCustomizeDialog;

        public event BeforeToolbarListDropdownEventHandler BeforeToolbarListDropdown;

        public event BeforeShortcutKeyProcessedEventHandler BeforeShortcutKeyProcessed;

        /// <summary>Raised before a popup tool drops down; a cancel keeps it closed.</summary>
        public event BeforeToolDropdownEventHandler BeforeToolDropdown;

        /// <summary>Raised after a popup tool's menu closed.</summary>
        public event ToolDropdownEventHandler AfterToolCloseup;

        /// <summary>Raised before a tool is activated; a cancel keeps it inactive.</summary>
        public event CancelableToolEventHandler BeforeToolActivate;

        /// <summary>Raised before the application menu drops down; a cancel keeps it closed.</summary>
        public event CancelEventHandler BeforeApplicationMenuDropDown;

        /// <summary>The images of the tools' small appearances (the designer names them by key).</summary>
        public ImageList ImageListSmall { get; set; }

        public ToolbarStyle Style { get; set; }

        public int DesignerFlags { get; set; }

        public int ShowFullMenusDelay { get; set; }

        public bool UseLargeImagesOnToolbar { get; set; }

        /// <summary>The form or control whose dock areas show the toolbars.</summary>
        public Control DockWithinContainer { get; set; }

        /// <summary>Kept as set: the type of the container the toolbars dock within.</summary>
        public System.Type DockWithinContainerBaseType { get; set; }

        /// <summary>The settings that every toolbar takes unless it sets its own; kept as set.</summary>
        public ToolbarSettings ToolbarSettings { get; } = new ToolbarSettings();

        public bool ShowQuickCustomizeButton { get; set; }

        public RuntimeCustomizationOptions RuntimeCustomizationOptions { get; set; }

        public bool LockToolbars { get; set; }

        /// <summary>The groups of state buttons of which one at most is checked.</summary>
        public System.Collections.Generic.List<OptionSet> OptionSets { get; } = new System.Collections.Generic.List<OptionSet>();

        /// <summary>Shows the popup menu tool of the key at the mouse.</summary>
        public void ShowPopup(string key)
        {
            (RootTool(key) as PopupMenuTool)?.ShowPopup();
        }

        /// <summary>Shows the popup menu tool of the key at a point of the screen (the control is the one it is shown for).</summary>
        public void ShowPopup(string key, System.Drawing.Point screenLocation, System.Windows.Forms.Control owner)
        {
            (RootTool(key) as PopupMenuTool)?.ShowPopup(screenLocation);
        }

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

        void ISupportInitialize.BeginInit()
        {
        }

        /// <summary>Raised when the designer has placed the tools and toolbars, so that the dock areas show them.</summary>
        internal event System.EventHandler Initialized;

        void ISupportInitialize.EndInit()
        {
            Initialized?.Invoke(this, System.EventArgs.Empty);
        }
        /// <summary>Kept as set.</summary>
        public DefaultableBoolean AlwaysShowMenusExpanded { get; set; }

        /// <summary>A disabled manager's toolbars do nothing.</summary>
        public bool Enabled { get; set; } = true;

        /// <summary>Shows the popup menu tool of a key when the control is right-clicked.</summary>
        public void SetContextMenuUltra(Control control, string key)
        {
            control.MouseUp += (sender, e) =>
            {
                if (e.Button == MouseButtons.Right) (RootTool(key) as PopupMenuTool)?.ShowPopup();
            };
        }
    }
}
