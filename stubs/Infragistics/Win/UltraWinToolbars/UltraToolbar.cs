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
            Settings = new ToolbarSettings();
        }

        public string Key { get; }

        public ToolsCollection Tools { get; }

        /// <summary>The toolbar's own tools, as the designer adds them (the same list as Tools).</summary>
        public ToolsCollection NonInheritedTools
        {
            get { return Tools; }
        }

        /// <summary>The side of the form whose dock area shows the toolbar.</summary>
        public DockedPosition DockedPosition { get; set; } = DockedPosition.Top;

        public int DockedColumn { get; set; }

        public int DockedRow { get; set; }

        public ToolbarSettings Settings { get; }

        /// <summary>A hidden toolbar is not shown in its dock area.</summary>
        public bool Visible { get; set; } = true;

        /// <summary>The toolbar's caption.</summary>
        public string Text { get; set; } = string.Empty;

        /// <summary>True for the form's menu bar.</summary>
        public bool IsMainMenuBar { get; set; }

        /// <summary>Kept as set: where and how large the toolbar is when it floats.</summary>
        public System.Drawing.Point FloatingLocation { get; set; }

        public System.Drawing.Size FloatingSize { get; set; }
        /// <summary>Kept as set.</summary>
        public bool ShowInToolbarList { get; set; } = true;
    }
}
