// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager: the menus and toolbars of a
// form: all its tools (Tools) and the toolbars that place them (Toolbars). The captions, tags and
// tooltips of the tools are kept as set; the toolbars show on the form in its dock areas
// (UltraToolbarsDockArea, on plain ToolStrips), popup menus on a ContextMenuStrip, and a click on a
// tool raises ToolClick with the manager's tool of that key; so does a tool's shortcut key pressed on the form of
// DockWithinContainer, after BeforeShortcutKeyProcessed (a handler may cancel).
// A popup menu raises BeforeToolDropdown before it drops down.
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

        /// <summary>Raised when a click has changed the value of a tool (a state button's Checked).</summary>
        public event ToolEventHandler ToolValueChanged;

        /// <summary>
        /// Raised before the toolbars' customize dialog would show; the stand-in has no such dialog (its toolbars are
        /// not customized), so it is never raised.
        /// </summary>
        public event BeforeDisplayCustomizeDialogEventHandler BeforeDisplayCustomizeDialog;

        public event BeforeToolDropdownEventHandler BeforeToolDropdown;

        /// <summary>Raised after the user changed a toolbar; the stand-in's toolbars are not customized, so it is never raised.</summary>
        public event ToolbarModifiedEventHandler ToolbarModified;

        /// <summary>Raised after the customize dialog closed; the stand-in has no such dialog, so it is never raised.</summary>
        public event System.EventHandler AfterCustomizeDialogClosed;

        public OptionSetsCollection OptionSets { get; } = new OptionSetsCollection();

        public event BeforeToolbarListDropdownEventHandler BeforeToolbarListDropdown;

        public event BeforeShortcutKeyProcessedEventHandler BeforeShortcutKeyProcessed;

        /// <summary>Raised after a popup tool's menu closed.</summary>
        public event ToolDropdownEventHandler AfterToolCloseup;

        /// <summary>Raised before a tool is activated; a cancel keeps it inactive.</summary>
        public event CancelableToolEventHandler BeforeToolActivate;

        /// <summary>Raised before the application menu drops down; a cancel keeps it closed.</summary>
        public event CancelEventHandler BeforeApplicationMenuDropDown;

        /// <summary>
        /// Raised around the toolbars' "more items" and customize dialogs, which the stand-in does not have (its
        /// toolbars are not customized), so they are never raised.
        /// </summary>
        public event CancelableToolEventHandler BeforeDisplayMoreItemsDialog;

        /// <summary>The images of the tools' small appearances (the designer names them by key).</summary>
        public ImageList ImageListSmall { get; set; }

        public ToolbarStyle Style { get; set; }

        public int DesignerFlags { get; set; }

        public int ShowFullMenusDelay { get; set; }

        /// <summary>Kept as set: how menus open.</summary>
        public MenuAnimationStyle MenuAnimationStyle { get; set; }

        /// <summary>Kept as set.</summary>
        public DefaultableBoolean ShowMenuShadows { get; set; }

        public bool UseLargeImagesOnToolbar { get; set; }

        /// <summary>The type of the form or control that holds the dock areas; kept as set.</summary>
        public System.Type DockWithinContainerBaseType { get; set; }

        /// <summary>The form or control whose dock areas show the toolbars. Shortcut keys pressed anywhere on its form
        /// click the manager's tool of that shortcut, unless a BeforeShortcutKeyProcessed handler cancels.</summary>
        public Control DockWithinContainer
        {
            get { return dockWithinContainer; }
            set
            {
                if (dockWithinContainer == null && value != null) Application.AddMessageFilter(shortcuts ?? (shortcuts = new ShortcutFilter(this)));
                dockWithinContainer = value;
            }
        }

        private Control dockWithinContainer;
        private ShortcutFilter shortcuts;

        /// <summary>The tool of a shortcut key, after BeforeShortcutKeyProcessed; true when it was clicked.</summary>
        internal bool ProcessShortcut(Keys keyData)
        {
            foreach (ToolBase tool in Tools)
            {
                if (tool.SharedProps.Shortcut == Shortcut.None || (Keys)(int)tool.SharedProps.Shortcut != keyData || !tool.SharedProps.Enabled) continue;
                var e = new BeforeShortcutKeyProcessedEventArgs(tool);
                BeforeShortcutKeyProcessed?.Invoke(this, e);
                if (e.Cancel) return false;
                OnToolClick(tool);
                return true;
            }
            return false;
        }

        protected override void Dispose(bool disposing)
        {
            if (shortcuts != null) Application.RemoveMessageFilter(shortcuts);
            shortcuts = null;
            base.Dispose(disposing);
        }

        /// <summary>Sees the keys pressed in the windows of the container's form before they reach them.</summary>
        private sealed class ShortcutFilter : IMessageFilter
        {
            private const int WM_KEYDOWN = 0x100, WM_SYSKEYDOWN = 0x104;
            private readonly UltraToolbarsManager manager;

            internal ShortcutFilter(UltraToolbarsManager manager)
            {
                this.manager = manager;
            }

            public bool PreFilterMessage(ref Message m)
            {
                if (m.Msg != WM_KEYDOWN && m.Msg != WM_SYSKEYDOWN || manager.dockWithinContainer == null) return false;
                Control target = Control.FromChildHandle(m.HWnd);
                Control scope = manager.dockWithinContainer.FindForm() ?? manager.dockWithinContainer;
                if (target == null || !(target == scope || scope.Contains(target))) return false;
                return manager.ProcessShortcut((Keys)(int)m.WParam | Control.ModifierKeys);
            }
        }


        /// <summary>The settings that every toolbar takes unless it sets its own; kept as set.</summary>
        public ToolbarSettings ToolbarSettings { get; } = new ToolbarSettings();

        public bool ShowQuickCustomizeButton { get; set; }

        public RuntimeCustomizationOptions RuntimeCustomizationOptions { get; set; }

        public bool LockToolbars { get; set; }

        /// <summary>Shows the popup menu tool of the key at the mouse.</summary>
        public void ShowPopup(string key)
        {
            (RootTool(key) as PopupMenuTool)?.ShowPopup();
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
                OptionSet optionSet = stateButton.OptionSetKey == null ? null : OptionSets[stateButton.OptionSetKey];
                if (optionSet != null)
                {
                    foreach (ToolBase other in Tools)
                        if (other != stateButton && other is StateButtonTool sibling && sibling.OptionSetKey == stateButton.OptionSetKey) sibling.InitializeChecked(false);
                    stateButton.InitializeChecked(!stateButton.Checked || !optionSet.AllowAllUp);
                }
                else
                {
                    stateButton.InitializeChecked(!stateButton.Checked);
                }

                ToolValueChanged?.Invoke(this, new ToolEventArgs(stateButton));
            }

            ToolClick?.Invoke(this, new ToolClickEventArgs(RootTool(tool.Key) ?? tool));
        }

        /// <summary>A state button's Checked changed in code: ToolClick, unless the designer is still placing the tools.</summary>
        internal void OnCheckedChanged(StateButtonTool tool)
        {
            if (!initializing) ToolClick?.Invoke(this, new ToolClickEventArgs(tool));
        }

        private bool initializing;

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
            initializing = true;
        }

        /// <summary>Raised when the designer has placed the tools and toolbars, so that the dock areas show them.</summary>
        internal event System.EventHandler Initialized;

        void ISupportInitialize.EndInit()
        {
            initializing = false;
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

        /// <summary>Drops down the menu of the popup menu tool of a key at a point of the screen.</summary>
        /// <summary>Drops down the menu of the popup menu tool of a key at the mouse, over a control of another window.</summary>
        public void ShowPopup(string key, Control owner)
        {
            ShowPopup(key, Control.MousePosition, owner);
        }

        public void ShowPopup(string key, System.Drawing.Point location)
        {
            ShowPopup(key, location, null);
        }

        /// <summary>Kept as set: the key under which the layout is stored.</summary>
        public string SettingsKey { get; set; }

        /// <summary>Writes the layout that the stand-in keeps to an XML file: each tool's shortcut, and each toolbar's key
        /// and whether it shows.</summary>
        public void SaveAsXml(string fileName, bool saveUserCustomizations)
        {
            var root = new System.Xml.Linq.XElement("Toolbars");
            foreach (ToolBase tool in Tools)
                root.Add(new System.Xml.Linq.XElement("Tool", new System.Xml.Linq.XAttribute("Key", tool.Key), new System.Xml.Linq.XAttribute("Shortcut", tool.SharedProps.Shortcut)));
            foreach (UltraToolbar toolbar in Toolbars)
                root.Add(new System.Xml.Linq.XElement("Toolbar", new System.Xml.Linq.XAttribute("Key", toolbar.Key), new System.Xml.Linq.XAttribute("Visible", toolbar.Visible)));
            root.Save(fileName);
        }

        /// <summary>Reads back a layout that SaveAsXml wrote: the shortcuts of the tools it names, and each toolbar of a
        /// key it names shows or hides as it says.</summary>
        public void LoadFromXml(string fileName)
        {
            var root = System.Xml.Linq.XElement.Load(fileName);
            foreach (var element in root.Elements("Tool"))
            {
                var tool = Tools[(string)element.Attribute("Key")];
                if (tool != null) tool.SharedProps.Shortcut = (Shortcut)System.Enum.Parse(typeof(Shortcut), (string)element.Attribute("Shortcut"));
            }
            foreach (System.Xml.Linq.XElement element in root.Elements("Toolbar"))
                foreach (UltraToolbar toolbar in Toolbars)
                    if (toolbar.Key == (string)element.Attribute("Key")) toolbar.Visible = (bool)element.Attribute("Visible");
        }

        internal void OnToolValueChanged(ToolBase tool)
        {
            ToolValueChanged?.Invoke(this, new ToolEventArgs(tool));
        }

        /// <summary>Kept as set: the toolbars show small images.</summary>
        public ImageList ImageListLarge { get; set; }

        /// <summary>The toolbars show their tools as they are; there are no merged toolbars to refresh.</summary>
        public void RefreshMerge()
        {
        }

        /// <summary>Writes the toolbars and the keys of their tools (the layout that the manager keeps) as XML.</summary>
        public void SaveAsXml(System.IO.Stream stream, bool saveUserCustomizations)
        {
            var settings = new System.Xml.XmlWriterSettings { Indent = true, CloseOutput = false };
            using (var writer = System.Xml.XmlWriter.Create(stream, settings))
            {
                writer.WriteStartElement("Toolbars");
                foreach (UltraToolbar toolbar in Toolbars)
                {
                    writer.WriteStartElement("Toolbar");
                    writer.WriteAttributeString("Key", toolbar.Key);
                    foreach (ToolBase tool in toolbar.Tools)
                    {
                        writer.WriteStartElement("Tool");
                        writer.WriteAttributeString("Key", tool.Key);
                        writer.WriteEndElement();
                    }
                    writer.WriteEndElement();
                }
                writer.WriteEndElement();
            }
        }
    }
}
