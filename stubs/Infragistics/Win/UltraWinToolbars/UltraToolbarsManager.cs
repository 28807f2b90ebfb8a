// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager: the menus and toolbars of a
// form: all its tools (Tools) and the toolbars that place them (Toolbars). The captions, tags and
// tooltips of the tools are kept as set; showing the toolbars on a form (on plain ToolStrips) is
// added by the parts whose forms carry toolbars.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsManager : Component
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
    }
}
