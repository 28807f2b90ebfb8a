// Stand-in for Infragistics.Win.UltraWinListView.UltraListView: a list of items on the plain WinForms
// ListView (list view, one column). Items are found by index or by Key; SelectedItems selects them;
// ActiveItem is the focused item. Each item shows its Appearance image, else ItemSettings.DefaultImage.
// A change of the selected items raises ItemSelectionChanged, a double click on an item ItemDoubleClick.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListView : ListView, ISupportInitialize
    {
        /// <summary>Raised before an item's check box changes; a cancel keeps it.</summary>
        public event ItemCheckStateChangingEventHandler ItemCheckStateChanging;

        /// <summary>Raised after an item's check box changed.</summary>
        public event ItemCheckStateChangedEventHandler ItemCheckStateChanged;

        /// <summary>Raised before an item's tool tip is shown.</summary>
        public event ToolTipDisplayingEventHandler ToolTipDisplaying;

        protected override void OnItemCheck(ItemCheckEventArgs ice)
        {
            if (restoringCheck)
            {
                return;
            }

            var item = base.Items[ice.Index] as UltraListViewItem;
            var changing = new ItemCheckStateChangingEventArgs(item, ice.NewValue);
            ItemCheckStateChanging?.Invoke(this, changing);
            if (changing.Cancel) ice.NewValue = ice.CurrentValue;
            checkKept = ice.NewValue == ice.CurrentValue;
            base.OnItemCheck(ice);
        }

        /// <summary>Whether the last check box change was cancelled: its item keeps its state, and no change is told.</summary>
        private bool checkKept;

        private bool restoringCheck;

        protected override void OnItemChecked(ItemCheckedEventArgs e)
        {
            if (restoringCheck)
            {
                return;
            }

            if (checkKept)
            {
                // Mono's item takes the new state whatever ItemCheck said: it gets its state back.
                checkKept = false;
                restoringCheck = true;
                try
                {
                    e.Item.Checked = !e.Item.Checked;
                }
                finally
                {
                    restoringCheck = false;
                }

                return;
            }

            base.OnItemChecked(e);
            ItemCheckStateChanged?.Invoke(this, new ItemCheckStateChangedEventArgs(e.Item as UltraListViewItem));
        }

        private Appearance appearance;
        private UltraListViewItem activatedItem;

        public UltraListView()
        {
            base.View = System.Windows.Forms.View.List;
            SmallImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
            Items = new UltraListViewItemsCollection(this);
            SelectedItems = new UltraListViewSelectedItemsCollection(this);
            ItemSettings = new UltraListViewItemSettings(this);
            MainColumn = new UltraListViewMainColumn(this);
            ViewSettingsDetails = new UltraListViewDetailsSettings(this);
            Appearance = new Appearance();
        }

        public new UltraListViewItemsCollection Items { get; }

        /// <summary>Raised when an item is double-clicked.</summary>
        public event ItemDoubleClickEventHandler ItemDoubleClick;

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var item = GetItemAt(e.X, e.Y) as UltraListViewItem;
            if (item != null)
            {
                ItemDoubleClick?.Invoke(this, new ItemDoubleClickEventArgs(item));
            }
        }

        public new UltraListViewSelectedItemsCollection SelectedItems { get; }

        public UltraListViewItemSettings ItemSettings { get; }

        public UltraListViewMainColumn MainColumn { get; }

        /// <summary>How the list looks in the details view.</summary>
        public UltraListViewDetailsSettings ViewSettingsDetails { get; }

        public DefaultableBoolean GroupHeadersVisible { get; set; }

        public DefaultableBoolean UseFlatMode { get; set; }

        /// <summary>The list's view; the details view shows the main column with its header.</summary>
        public new UltraListViewStyle View
        {
            get
            {
                switch (base.View)
                {
                    case System.Windows.Forms.View.Details: return UltraListViewStyle.Details;
                    case System.Windows.Forms.View.SmallIcon: return UltraListViewStyle.Icons;
                    case System.Windows.Forms.View.Tile: return UltraListViewStyle.Tiles;
                    case System.Windows.Forms.View.LargeIcon: return UltraListViewStyle.Thumbnails;
                    default: return UltraListViewStyle.List;
                }
            }
            set
            {
                switch (value)
                {
                    case UltraListViewStyle.Details: base.View = System.Windows.Forms.View.Details; break;
                    case UltraListViewStyle.Icons: base.View = System.Windows.Forms.View.SmallIcon; break;
                    case UltraListViewStyle.Tiles: base.View = System.Windows.Forms.View.Tile; break;
                    case UltraListViewStyle.Thumbnails: base.View = System.Windows.Forms.View.LargeIcon; break;
                    default: base.View = System.Windows.Forms.View.List; break;
                }

                FitColumns();
            }
        }

        /// <summary>Where the columns fill the list, the main column takes its width.</summary>
        internal void FitColumns()
        {
            if (ViewSettingsDetails != null && ViewSettingsDetails.AutoFitColumns == AutoFitColumns.ResizeAllColumns && Columns.Count > 0)
            {
                Columns[0].Width = ClientSize.Width;
            }
        }

        protected override void OnClientSizeChanged(EventArgs e)
        {
            base.OnClientSizeChanged(e);
            FitColumns();
        }

        /// <summary>Raised when the selected items change.</summary>
        public new event ItemSelectionChangedEventHandler ItemSelectionChanged;

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            ItemSelectionChanged?.Invoke(this, new ItemSelectionChangedEventArgs(SelectedItems));
        }

        /// <summary>The focused item, which keyboard moves start from (else the item last activated).</summary>
        public UltraListViewItem ActiveItem
        {
            get
            {
                return FocusedItem as UltraListViewItem
                    ?? (activatedItem != null && activatedItem.ListView == this ? activatedItem : null);
            }
        }

        internal void Activate(UltraListViewItem item)
        {
            activatedItem = item;
            FocusedItem = item;
        }

        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                if (appearance != null)
                {
                    appearance.Changed -= AppearanceChanged;
                }

                appearance = value ?? new Appearance();
                appearance.Changed += AppearanceChanged;
                AppearanceChanged(appearance, EventArgs.Empty);
            }
        }

        private void AppearanceChanged(object sender, EventArgs e)
        {
            if (!appearance.BackColor.IsEmpty)
            {
                BackColor = appearance.BackColor;
            }

            if (!appearance.ForeColor.IsEmpty)
            {
                ForeColor = appearance.ForeColor;
            }
        }

        /// <summary>Gives the item its image: its own appearance's, else the default item image.</summary>
        internal void ShowImage(UltraListViewItem item)
        {
            var image = (item.Appearance != null ? item.Appearance.Image as Image : null) ?? ItemSettings.DefaultImage;
            if (image == null)
            {
                item.ImageKey = string.Empty;
                return;
            }

            string key = "image" + image.GetHashCode();
            if (!SmallImageList.Images.ContainsKey(key))
            {
                SmallImageList.Images.Add(key, image);
            }

            item.ImageKey = key;
        }

        internal void ShowImages()
        {
            foreach (ListViewItem item in base.Items)
            {
                ShowImage((UltraListViewItem)item);
            }
        }

        internal ListViewItemCollection BaseItems
        {
            get { return base.Items; }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
        /// <summary>The items whose check box is checked.</summary>
        public new System.Collections.Generic.List<UltraListViewItem> CheckedItems
        {
            get
            {
                var items = new System.Collections.Generic.List<UltraListViewItem>();
                foreach (ListViewItem item in base.CheckedItems) items.Add((UltraListViewItem)item);
                return items;
            }
        }

        /// <summary>Settings of the details and list views; check boxes show in either.</summary>

        public UltraListViewViewSettings ViewSettingsList => viewSettings;

        private UltraListViewViewSettings viewSettingsField;

        private UltraListViewViewSettings viewSettings => viewSettingsField ?? (viewSettingsField = new UltraListViewViewSettings(this));
    }
}
