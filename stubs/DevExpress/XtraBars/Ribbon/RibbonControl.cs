// Stand-in for DevExpress.XtraBars.Ribbon.RibbonControl: the ribbon at the top of a ribbon form. Its
// upper row holds the application button (the application menu), the quick access links, a tab per
// visible page (default pages, then the pages of visible categories) and the page header links; below
// it the selected page shows its groups with a button per item link. Buttons follow their items'
// caption, state and tool tip; a click runs the item through its link. Drop-down buttons open their
// popup menu, gallery items their gallery. The colors follow the application's skin.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonControl : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel tabRow;
        private readonly FlowLayoutPanel headerRow;
        private readonly FlowLayoutPanel groupRow;
        private readonly ToolTip toolTip = new ToolTip();
        private readonly Dictionary<BarItem, List<Control>> shownItems = new Dictionary<BarItem, List<Control>>();
        private readonly HashSet<object> followed = new HashSet<object>();
        private RibbonPage selectedPage;
        private int initializing;

        public RibbonControl()
        {
            Items = new RibbonBarItems();
            Pages = new RibbonPageCollection();
            PageCategories = new RibbonPageCategoryCollection();
            PageHeaderItemLinks = new BarItemLinkCollection();
            Toolbar = new RibbonQuickAccessToolbar();
            ExpandCollapseItem = new BarButtonItem();

            Items.Changed += (sender, e) => FollowItems();
            Pages.Changed += (sender, e) => FollowPages();
            PageCategories.Changed += (sender, e) => FollowPages();
            PageHeaderItemLinks.Changed += (sender, e) => Rebuild();
            Toolbar.ItemLinks.Changed += (sender, e) => Rebuild();

            Dock = DockStyle.Top;
            // The height is fixed at 118 pixels in this stub, whereas DevExpress sizes the ribbon
            // itself to fit its pages and style.
            Height = 118;

            groupRow = new FlowLayoutPanel { Dock = DockStyle.Fill, Padding = new Padding(2), WrapContents = false };
            Panel header = new Panel { Dock = DockStyle.Top, Height = 28 };
            tabRow = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
            headerRow = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false, FlowDirection = FlowDirection.RightToLeft };
            header.Controls.Add(tabRow);
            header.Controls.Add(headerRow);
            Controls.Add(groupRow);
            Controls.Add(header);

            UserLookAndFeel.Default.StyleChanged += SkinChanged;
            ApplySkin();
        }

        /// <summary>Whether system shortcuts such as Alt+F4 reach the form.</summary>
        public static bool AllowSystemShortcuts { get; set; }

        public RibbonBarItems Items { get; private set; }

        public RibbonPageCollection Pages { get; private set; }

        public RibbonPageCategoryCollection PageCategories { get; private set; }

        public BarItemLinkCollection PageHeaderItemLinks { get; private set; }

        public RibbonQuickAccessToolbar Toolbar { get; private set; }

        public BarButtonItem ExpandCollapseItem { get; private set; }

        public ApplicationMenu ApplicationButtonDropDownControl { get; set; }

        /// <summary>
        /// This key tip is stored but never shown in this stub; DevExpress shows it on the
        /// application button when Alt is pressed.
        /// </summary>
        public string ApplicationButtonKeyTip { get; set; }

        /// <summary>
        /// These image collections are never read in this stub, so buttons show captions only;
        /// DevExpress draws each item's ImageIndex and LargeImageIndex images from them.
        /// </summary>
        public ImageCollection Images { get; set; }

        public ImageCollection LargeImages { get; set; }

        public int MaxItemId { get; set; }

        /// <summary>
        /// The style is stored and ignored in this stub; in DevExpress it changes how the ribbon is
        /// drawn.
        /// </summary>
        public RibbonControlStyle RibbonStyle { get; set; }

        public RibbonStatusBar StatusBar { get; set; }

        public RibbonPage SelectedPage
        {
            get { return selectedPage; }
            set
            {
                selectedPage = value;
                Rebuild();
            }
        }

        /// <summary>
        /// Runs the item whose shortcut is this key combination; false when no enabled item has it.
        /// </summary>
        internal bool RunShortcut(Keys keyData)
        {
            foreach (BarItem item in Items)
            {
                if (item.ItemShortcut != null && item.ItemShortcut.Key == keyData && item.Enabled)
                {
                    item.PerformClick(null);
                    return true;
                }
            }
            return false;
        }

        public void BeginInit()
        {
            initializing++;
        }

        public void EndInit()
        {
            initializing--;
            Rebuild();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                UserLookAndFeel.Default.StyleChanged -= SkinChanged;
                toolTip.Dispose();
            }
            base.Dispose(disposing);
        }

        private void SkinChanged(object sender, EventArgs e)
        {
            ApplySkin();
        }

        private void ApplySkin()
        {
            Skins.SkinContainer skin = UserLookAndFeel.Default.Skin;
            BackColor = skin.BackColor;
            groupRow.BackColor = skin.ButtonColor;
            ForeColor = skin.BackColor.GetBrightness() < 0.4f ? Color.White : Color.Black;
            groupRow.ForeColor = skin.ButtonColor.GetBrightness() < 0.4f ? Color.White : Color.Black;
        }

        private void FollowItems()
        {
            foreach (BarItem item in Items)
            {
                if (followed.Add(item))
                {
                    BarItem current = item;
                    item.Changed += (sender, e) => UpdateShown(current);
                }
            }
        }

        private void FollowPages()
        {
            foreach (RibbonPage page in AllPages())
            {
                if (followed.Add(page))
                {
                    page.Changed += (sender, e) => Rebuild();
                }
            }
            foreach (RibbonPageCategory category in PageCategories)
            {
                if (followed.Add(category))
                {
                    category.Changed += (sender, e) => { FollowPages(); Rebuild(); };
                }
            }
            Rebuild();
        }

        private IEnumerable<RibbonPage> AllPages()
        {
            foreach (RibbonPage page in Pages)
            {
                yield return page;
            }
            foreach (RibbonPageCategory category in PageCategories)
            {
                foreach (RibbonPage page in category.Pages)
                {
                    yield return page;
                }
            }
        }

        private bool IsShown(RibbonPage page)
        {
            return page.Visible && (page.Category == null || page.Category.Visible);
        }

        /// <summary>
        /// Lays out the tabs and the selected page's groups again.
        /// </summary>
        private void Rebuild()
        {
            if (initializing > 0)
            {
                return;
            }

            SuspendLayout();
            shownItems.Clear();
            tabRow.Controls.Clear();
            headerRow.Controls.Clear();
            groupRow.Controls.Clear();

            Button applicationButton = new Button { Text = "File", AutoSize = true, FlatStyle = FlatStyle.Flat };
            applicationButton.Click += (sender, e) =>
            {
                if (ApplicationButtonDropDownControl != null)
                {
                    PopupMenu.CreateMenu(ApplicationButtonDropDownControl.ItemLinks).Show(applicationButton, 0, applicationButton.Height);
                }
            };
            tabRow.Controls.Add(applicationButton);
            foreach (BarItemLink link in Toolbar.ItemLinks)
            {
                tabRow.Controls.Add(CreateButton(link, true));
            }

            foreach (RibbonPage page in AllPages())
            {
                if (!IsShown(page))
                {
                    continue;
                }
                RibbonPage current = page;
                // In this stub a category's pages become ordinary tabs captioned with the category
                // text, whereas DevExpress groups them under a colored category header.
                Button tab = new Button
                {
                    Text = page.Category != null ? page.Category.Text + ": " + page.Text : page.Text,
                    AutoSize = true,
                    FlatStyle = FlatStyle.Flat
                };
                tab.FlatAppearance.BorderSize = page == selectedPage ? 1 : 0;
                tab.Font = new Font(Font, page == selectedPage ? FontStyle.Bold : FontStyle.Regular);
                tab.Click += (sender, e) => SelectedPage = current;
                tabRow.Controls.Add(tab);
            }

            foreach (BarItemLink link in PageHeaderItemLinks)
            {
                headerRow.Controls.Add(CreateButton(link, true));
            }

            // With no page selected, this stub shows no groups at all; DevExpress selects the
            // first visible page on its own.
            if (selectedPage != null && IsShown(selectedPage))
            {
                foreach (RibbonPageGroup group in selectedPage.Groups)
                {
                    GroupBox box = new GroupBox { Text = group.Text, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink };
                    FlowLayoutPanel buttons = new FlowLayoutPanel { Location = new Point(4, 16), AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false };
                    foreach (BarItemLink link in group.ItemLinks)
                    {
                        buttons.Controls.Add(CreateButton(link, false));
                    }
                    box.Controls.Add(buttons);
                    groupRow.Controls.Add(box);
                }
            }
            ResumeLayout();
        }

        /// <summary>
        /// The control that shows an item link: a button, a toggle for a check item, with an arrow
        /// for a drop-down or a gallery.
        /// </summary>
        private Control CreateButton(BarItemLink link, bool small)
        {
            BarItem item = link.Item;
            ButtonBase button;
            if (item is BarCheckItem)
            {
                button = new CheckBox { Appearance = Appearance.Button, Checked = ((BarCheckItem)item).Checked, AutoCheck = false };
            }
            else
            {
                button = new Button();
            }
            button.Text = item.Caption;
            button.AutoSize = true;
            button.Enabled = item.Enabled;
            button.FlatStyle = FlatStyle.Flat;
            button.Height = small ? 24 : 56;
            button.MinimumSize = new Size(small ? 0 : 56, small ? 24 : 56);
            toolTip.SetToolTip(button, item.ToolTipText);
            button.Click += (sender, e) =>
            {
                // In this stub a gallery item is only a button that drops down a menu, whereas
                // DevExpress shows a row of gallery entries inside the ribbon group.
                if (item is RibbonGalleryBarItem)
                {
                    ShowGallery((RibbonGalleryBarItem)item, button);
                }
                else
                {
                    item.PerformClick(link);
                }
            };
            AddShown(item, button);

            BarButtonItem dropDown = item as BarButtonItem;
            if (dropDown != null && dropDown.ButtonStyle == BarButtonStyle.DropDown && dropDown.DropDownControl != null)
            {
                FlowLayoutPanel pair = new FlowLayoutPanel { AutoSize = true, WrapContents = false, Margin = Padding.Empty };
                Button arrow = new Button { Text = "\u25BE", Width = 18, Height = button.Height, FlatStyle = FlatStyle.Flat, Enabled = item.Enabled };
                arrow.Click += (sender, e) => PopupMenu.CreateMenu(dropDown.DropDownControl.ItemLinks).Show(arrow, 0, arrow.Height);
                AddShown(item, arrow);
                pair.Controls.Add(button);
                pair.Controls.Add(arrow);
                return pair;
            }
            return button;
        }

        private void AddShown(BarItem item, Control control)
        {
            List<Control> controls;
            if (!shownItems.TryGetValue(item, out controls))
            {
                shownItems[item] = controls = new List<Control>();
            }
            controls.Add(control);
        }

        private void UpdateShown(BarItem item)
        {
            List<Control> controls;
            if (!shownItems.TryGetValue(item, out controls))
            {
                return;
            }
            foreach (Control control in controls)
            {
                control.Enabled = item.Enabled;
                if (control.Text != "\u25BE")
                {
                    control.Text = item.Caption;
                    toolTip.SetToolTip(control, item.ToolTipText);
                }
                CheckBox check = control as CheckBox;
                if (check != null)
                {
                    check.Checked = ((BarCheckItem)item).Checked;
                }
            }
        }

        /// <summary>
        /// Drops down the gallery as its item fills it; picking an entry raises GalleryItemClick.
        /// </summary>
        private void ShowGallery(RibbonGalleryBarItem item, Control button)
        {
            InDropDownGallery gallery = item.CreateDropDownGallery();
            ContextMenuStrip menu = new ContextMenuStrip();
            foreach (GalleryItemGroup group in gallery.Groups)
            {
                if (!group.Visible)
                {
                    continue;
                }
                foreach (GalleryItem galleryItem in group.Items)
                {
                    GalleryItem current = galleryItem;
                    ToolStripItem entry = menu.Items.Add(gallery.ShowItemText ? galleryItem.Caption : string.Empty, galleryItem.Image, (sender, e) => item.RaiseGalleryItemClick(current));
                    entry.ToolTipText = galleryItem.Hint;
                }
            }
            menu.Show(button, 0, button.Height);
        }
    }
}
