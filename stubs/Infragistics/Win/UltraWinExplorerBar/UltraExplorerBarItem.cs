// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem: an item (link) of a group, known by its Key,
// with its caption; shown in its group's page as a link that raises the bar's ItemClick. A separator is no link.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarItem
    {
        private string text = string.Empty;
        private bool visible = true;

        public UltraExplorerBarItem()
        {
        }

        public UltraExplorerBarItem(string key)
        {
            Key = key;
        }

        internal UltraExplorerBarGroup Group { get; set; }

        public string Key { get; set; }

        public string Text
        {
            get { return text; }
            set { text = value ?? string.Empty; Group?.Bar?.ShowGroups(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Group?.Bar?.ShowGroups(); }
        }

        public string ToolTipText { get; set; }

        public object Tag { get; set; }

        public UltraExplorerBarItemSettings Settings { get; } = new UltraExplorerBarItemSettings();
    }
}
