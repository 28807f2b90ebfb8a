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

        public UltraExplorerBarGroup Group { get; internal set; }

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

        private bool isChecked;

        /// <summary>Checking an item unchecks the others of the bar and raises its ItemCheckStateChanged.</summary>
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                if (value && Group?.Bar != null)
                {
                    UltraExplorerBarItem other = Group.Bar.CheckedItem;
                    if (other != null) other.isChecked = false;
                }
                isChecked = value;
                Group?.Bar?.OnItemCheckStateChanged(this);
            }
        }

        /// <summary>The settings in force for the item (its own).</summary>
        public UltraExplorerBarItemSettings SettingsResolved
        {
            get { return Settings; }
        }

        /// <summary>Starts editing the caption in the bar, where the item is shown (its group is the shown one).</summary>
        public void Rename()
        {
            Group?.Bar?.BeginEdit(this);
        }

        /// <summary>The item's place in its group; -1 outside a group.</summary>
        public int Index
        {
            get { return Group == null ? -1 : Group.Items.IndexOf(this); }
        }
    }
}
