// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar: a bar of groups, each with the container
// control of its page. Here the groups are a row of buttons over the selected group's container; clicking one
// selects its group and raises SelectedGroupChanged. The buttons wrap into rows; mouse events of the buttons and links
// reach the bar with their point, as on the maker's bar, which draws them itself. A click on a link checks its item where
// the item's style, else its group's or the bar's item style, is a state button, then raises ItemClick. Other styles and
// settings are kept as set.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBar : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel header = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true };
        private readonly FlowLayoutPanel itemsPage = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoScroll = true, Visible = false };
        private UltraExplorerBarGroup selectedGroup;
        private TextBox editor;
        private bool exitingEdit;

        public UltraExplorerBar()
        {
            Groups = new UltraExplorerBarGroupsCollection(this);
            Controls.Add(itemsPage);
            Controls.Add(header);
            ForwardMouse(header);
            ForwardMouse(itemsPage);
        }

        /// <summary>A part's mouse button events are the bar's, at the point of the bar.</summary>
        private void ForwardMouse(Control part)
        {
            part.MouseDown += (sender, e) => OnMouseDown(AtBar(part, e));
            part.MouseUp += (sender, e) => OnMouseUp(AtBar(part, e));
        }

        private MouseEventArgs AtBar(Control part, MouseEventArgs e)
        {
            Point p = PointToClient(part.PointToScreen(e.Location));
            return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
        }

        public ImageList ImageListLarge { get; set; }

        public ImageList ImageListSmall { get; set; }

        public UltraExplorerBarItemSettings ItemSettings { get; } = new UltraExplorerBarItemSettings();

        /// <summary>An item of the selected group was clicked.</summary>
        public event ItemEventHandler ItemClick;

        /// <summary>Raised with SelectedGroupChanged when another group becomes the shown one.</summary>
        public event GroupEventHandler ActiveGroupChanged;

        /// <summary>An item was checked or unchecked.</summary>
        public event ItemEventHandler ItemCheckStateChanged;

        /// <summary>An item's caption edit (Rename) ended.</summary>
        public event ItemEventHandler ItemExitedEditMode;

        /// <summary>An item's caption edit is ending, with the text typed; a cancel keeps it going.</summary>
        public event CancelableItemExitingEditModeEventHandler ItemExitingEditMode;

        /// <summary>Raised by the item dragging of the maker's bar, which this bar does not offer.</summary>
        public event CancelableItemEventHandler ItemDragging;

        public event ItemDragOverEventHandler ItemDragOver;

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
                ActiveGroupChanged?.Invoke(this, new GroupEventArgs(value));
            }
        }

        internal void ShowGroups()
        {
            if (selectedGroup == null && Groups.Count > 0) selectedGroup = Groups[0];
            header.Controls.Clear();
            ShowItems();
            foreach (UltraExplorerBarGroup group in Groups)
            {
                if (!group.Visible) continue;
                var button = new Button { Text = group.Text, AutoSize = true, FlatStyle = FlatStyle.Flat, Tag = group, Enabled = group.Enabled };
                button.FlatAppearance.BorderSize = group == selectedGroup ? 2 : 0;
                var shown = group;
                button.Click += (sender, e) => SelectedGroup = shown;
                ForwardMouse(button);
                header.Controls.Add(button);
                if (group.Container != null)
                {
                    group.Container.Dock = DockStyle.Fill;
                    group.Container.Visible = group == selectedGroup;
                    if (group == selectedGroup) group.Container.BringToFront();
                }
            }
        }

        /// <summary>The selected group's items as links, when the group has no container of its own.</summary>
        private void ShowItems()
        {
            itemsPage.Controls.Clear();
            itemsPage.Visible = selectedGroup != null && selectedGroup.Container == null && selectedGroup.Items.Count > 0;
            if (!itemsPage.Visible) return;
            foreach (UltraExplorerBarItem item in selectedGroup.Items)
            {
                if (!item.Visible) continue;
                if (item.Settings.Style == ItemStyle.Separator)
                {
                    itemsPage.Controls.Add(new Label { AutoSize = false, Height = 2, Width = Math.Max(20, Width - 10), BorderStyle = BorderStyle.Fixed3D });
                    continue;
                }

                var link = new LinkLabel { Text = item.Text, AutoSize = true, Tag = item, Enabled = item.Settings.Enabled != DefaultableBoolean.False };
                if (item.Checked) link.Font = new Font(link.Font, FontStyle.Bold);
                var clicked = item;
                link.LinkClicked += (sender, e) =>
                {
                    if (new[] { clicked.Settings.Style, clicked.Group.ItemSettings.Style, ItemSettings.Style }.FirstOrDefault(style => style != ItemStyle.Default) == ItemStyle.StateButton) clicked.Checked = true;
                    ItemClick?.Invoke(this, new ItemEventArgs(clicked));
                };
                ForwardMouse(link);
                itemsPage.Controls.Add(link);
            }

            itemsPage.BringToFront();
            editor?.BringToFront();
        }

        /// <summary>
        /// Edits an item's caption in a box over its link: Enter or leaving the box ends the edit with the text typed,
        /// Escape without it; ItemExitingEditMode may change the text or cancel (the edit goes on), then the item takes
        /// the text and ItemExitedEditMode follows. Keys typed in the box are the bar's KeyDown too.
        /// </summary>
        internal void BeginEdit(UltraExplorerBarItem item)
        {
            if (editor != null) return;
            Control link = null;
            foreach (Control shown in itemsPage.Controls)
            {
                if (shown.Tag == item) link = shown;
            }

            if (link == null) return;
            editor = new TextBox { Text = item.Text, Tag = item, Left = itemsPage.Left + link.Left, Top = itemsPage.Top + link.Top, Width = Math.Max(link.Width, itemsPage.ClientSize.Width - link.Left - 4) };
            editor.KeyDown += (sender, e) =>
            {
                OnKeyDown(e);
                if (e.KeyCode != Keys.Enter && e.KeyCode != Keys.Escape) return;
                e.SuppressKeyPress = true;
                EndEdit(e.KeyCode == Keys.Enter);
            };
            editor.LostFocus += (sender, e) => EndEdit(true);
            Controls.Add(editor);
            editor.BringToFront();
            editor.Focus();
            editor.SelectAll();
        }

        private void EndEdit(bool apply)
        {
            if (editor == null || exitingEdit) return;
            var item = (UltraExplorerBarItem)editor.Tag;
            var exiting = new CancelableItemExitingEditModeEventArgs(item, editor.Text);
            exitingEdit = true;
            try
            {
                ItemExitingEditMode?.Invoke(this, exiting);
            }
            finally
            {
                exitingEdit = false;
            }

            if (exiting.Cancel)
            {
                editor.Focus();
                return;
            }

            TextBox box = editor;
            editor = null;
            Controls.Remove(box);
            box.Dispose();
            if (apply) item.Text = exiting.EditedText;
            ItemExitedEditMode?.Invoke(this, new ItemEventArgs(item));
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
            ShowGroups();
        }

        /// <summary>The shown group (the same as SelectedGroup).</summary>
        public UltraExplorerBarGroup ActiveGroup
        {
            get { return SelectedGroup; }
            set { SelectedGroup = value; }
        }

        /// <summary>The checked item of the bar (items are checked one at a time), or Nothing.</summary>
        public UltraExplorerBarItem CheckedItem
        {
            get
            {
                foreach (UltraExplorerBarGroup group in Groups)
                {
                    foreach (UltraExplorerBarItem item in group.Items)
                    {
                        if (item.Checked) return item;
                    }
                }

                return null;
            }
        }

        /// <summary>The group at a point of the bar: that of the button there, below the buttons the shown one; or Nothing.</summary>
        public UltraExplorerBarGroup GroupFromPoint(int x, int y)
        {
            if (!ClientRectangle.Contains(x, y)) return null;
            if (y >= header.Bottom) return selectedGroup;
            Control button = header.GetChildAtPoint(new Point(x - header.Left, y - header.Top));
            return button == null ? null : button.Tag as UltraExplorerBarGroup;
        }

        /// <summary>The item whose link is at a point of the bar, or Nothing.</summary>
        public UltraExplorerBarItem ItemFromPoint(int x, int y)
        {
            if (!itemsPage.Visible) return null;
            Control link = itemsPage.GetChildAtPoint(itemsPage.PointToClient(PointToScreen(new Point(x, y))));
            return link == null ? null : link.Tag as UltraExplorerBarItem;
        }

        internal void OnItemCheckStateChanged(UltraExplorerBarItem item)
        {
            ShowGroups();
            ItemCheckStateChanged?.Invoke(this, new ItemEventArgs(item));
        }
    }
}
