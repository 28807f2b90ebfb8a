// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup: a group of an explorer bar, known by its
// Key, with its caption and the container control of its page; appearances kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroup
    {
        private string text = string.Empty;

        public UltraExplorerBarGroup()
        {
            Items = new UltraExplorerBarItemsCollection(this);
        }

        /// <summary>The group's items, shown as links on its page when it has no container.</summary>
        public UltraExplorerBarItemsCollection Items { get; }

        internal UltraExplorerBar Bar { get; set; }

        public string Key { get; set; }

        /// <summary>The caption shown on the group's button.</summary>
        public string Text
        {
            get { return text; }
            set { text = value ?? string.Empty; Bar?.ShowGroups(); }
        }

        public string ToolTipText { get; set; }

        public UltraExplorerBarContainerControl Container { get; set; }

        public UltraExplorerBarItemSettings ItemSettings { get; } = new UltraExplorerBarItemSettings();

        public UltraExplorerBarGroupSettings Settings { get; } = new UltraExplorerBarGroupSettings();

        public string ForceApplyResources { get; set; }
    }
}
