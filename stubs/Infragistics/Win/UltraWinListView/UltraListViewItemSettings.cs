// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewItemSettings: how the items of an
// UltraListView are selected and shown.
using System.Drawing;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewItemSettings
    {
        private readonly UltraListView listView;
        private Image defaultImage;

        internal UltraListViewItemSettings(UltraListView listView)
        {
            this.listView = listView;
        }

        /// <summary>Whether the selection stays hidden while the list has no focus.</summary>
        public bool HideSelection
        {
            get { return listView.HideSelection; }
            set { listView.HideSelection = value; }
        }

        /// <summary>Whether the user may edit an item's text.</summary>
        public DefaultableBoolean AllowEdit
        {
            get { return listView.LabelEdit ? DefaultableBoolean.True : DefaultableBoolean.False; }
            set { listView.LabelEdit = value == DefaultableBoolean.True; }
        }

        public SelectionType SelectionType
        {
            get { return listView.MultiSelect ? SelectionType.Extended : SelectionType.Single; }
            set { listView.MultiSelect = value == SelectionType.Extended; }
        }

        /// <summary>The image of items whose appearance has none.</summary>
        public Image DefaultImage
        {
            get { return defaultImage; }
            set { defaultImage = value; listView.ShowImages(); }
        }
        /// <summary>Kept as set.</summary>
        public ItemTipStyle TipStyle { get; set; }
    }
}
