// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar: a bar of groups, each with the container
// control of its page. Here the groups are a row of buttons over the selected group's container; clicking one
// selects its group and raises SelectedGroupChanged. Styles and settings are kept as set.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBar : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel header = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 28, WrapContents = false };
        private UltraExplorerBarGroup selectedGroup;

        public UltraExplorerBar()
        {
            Groups = new UltraExplorerBarGroupsCollection(this);
            Controls.Add(header);
        }

        public UltraExplorerBarGroupsCollection Groups { get; }

        public UltraExplorerBarGroupSettings GroupSettings { get; } = new UltraExplorerBarGroupSettings();

        public Size ImageSizeLarge { get; set; }

        public bool NavigationAllowGroupReorder { get; set; }

        public bool ShowDefaultContextMenu { get; set; }

        public UltraExplorerBarStyle Style { get; set; }

        public UltraExplorerBarViewStyle ViewStyle { get; set; }

        /// <summary>Kept as set: the bar makes no drawn parts for it to filter.</summary>
        public IUIElementCreationFilter CreationFilter { get; set; }

        public event GroupEventHandler SelectedGroupChanged;

        /// <summary>The group whose container is shown; setting it shows that container.</summary>
        public UltraExplorerBarGroup SelectedGroup
        {
            get { return selectedGroup; }
            set
            {
                if (ReferenceEquals(value, selectedGroup)) return;
                selectedGroup = value;
                ShowGroups();
                SelectedGroupChanged?.Invoke(this, new GroupEventArgs(value));
            }
        }

        internal void ShowGroups()
        {
            if (selectedGroup == null && Groups.Count > 0) selectedGroup = Groups[0];
            header.Controls.Clear();
            foreach (UltraExplorerBarGroup group in Groups)
            {
                var button = new Button { Text = group.Text, AutoSize = true, FlatStyle = FlatStyle.Flat };
                button.FlatAppearance.BorderSize = group == selectedGroup ? 2 : 0;
                var shown = group;
                button.Click += (sender, e) => SelectedGroup = shown;
                header.Controls.Add(button);
                if (group.Container != null)
                {
                    group.Container.Dock = DockStyle.Fill;
                    group.Container.Visible = group == selectedGroup;
                    if (group == selectedGroup) group.Container.BringToFront();
                }
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
            ShowGroups();
        }
    }
}
