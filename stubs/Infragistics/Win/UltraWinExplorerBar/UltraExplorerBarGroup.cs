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

        private bool visible = true;
        private bool enabled = true;

        /// <summary>A hidden group shows no button.</summary>
        public bool Visible
        {
            get { return visible; }
            set { visible = value; Bar?.ShowGroups(); }
        }

        /// <summary>A disabled group's button cannot be clicked.</summary>
        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; Bar?.ShowGroups(); }
        }

        /// <summary>The group's place in the bar; -1 outside a bar.</summary>
        public int Index
        {
            get { return Bar == null ? -1 : Bar.Groups.IndexOf(this); }
        }

        /// <summary>Whether the group is the shown one.</summary>
        public bool Selected
        {
            get { return Bar != null && ReferenceEquals(Bar.SelectedGroup, this); }
            set { if (value && Bar != null) Bar.SelectedGroup = this; }
        }

        /// <summary>The checked item of the group, or Nothing; setting an item checks it.</summary>
        public UltraExplorerBarItem CheckedItem
        {
            get
            {
                foreach (UltraExplorerBarItem item in Items)
                {
                    if (item.Checked) return item;
                }

                return null;
            }
            set
            {
                if (value != null) value.Checked = true;
            }
        }
    }
}
