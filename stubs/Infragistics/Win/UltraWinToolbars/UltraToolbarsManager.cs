// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager: the menus and toolbars of a
// form: all its tools (Tools) and the toolbars that place them (Toolbars). The captions, tags and
// tooltips of the tools are kept as set; showing the toolbars on a form (on plain ToolStrips) is
// added by the parts whose forms carry toolbars: UltraToolbarsDockArea shows the toolbars docked at its
// edge, and a click on a tool there raises ToolClick.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        public UltraToolbarsManager()
        {
            Tools = new ToolsCollection();
            Toolbars = new ToolbarsCollection();
        }

        public UltraToolbarsManager(IContainer container) : this()
        {
            container.Add(this);
        }

        public ToolsCollection Tools { get; }

        public ToolbarsCollection Toolbars { get; }

        public int DesignerFlags { get; set; }

        public ContainerControl DockWithinContainer { get; set; }

        public int ShowFullMenusDelay { get; set; }

        public ToolbarStyle Style { get; set; }

        public event ToolClickEventHandler ToolClick;

        /// <summary>Raised when the tools or toolbars were set up (at the designer's EndInit).</summary>
        internal event Action Changed;

        /// <summary>A state button tool toggles; then ToolClick is raised for the tool.</summary>
        internal void OnToolClick(ToolBase tool)
        {
            var stateButton = tool as StateButtonTool;
            if (stateButton != null)
            {
                stateButton.Checked = !stateButton.Checked;
            }

            ToolClick?.Invoke(this, new ToolClickEventArgs(tool));
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
            Changed?.Invoke();
        }
    }
}
