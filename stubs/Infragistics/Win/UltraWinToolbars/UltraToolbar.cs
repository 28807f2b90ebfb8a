// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbar: one toolbar (or the menu bar) of a
// toolbars manager, known by its Key, with its tools in order.

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbar
    {
        public UltraToolbar(string key)
        {
            Key = key;
            Tools = new ToolsCollection();
        }

        public string Key { get; }

        public ToolsCollection Tools { get; }
    }
}
