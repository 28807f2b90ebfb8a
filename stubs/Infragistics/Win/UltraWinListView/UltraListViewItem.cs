// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewItem: one entry of an UltraListView, on
// the plain ListViewItem; it shows its value's text, and its Key is the ListViewItem's Name.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewItem : ListViewItem
    {
        private Appearance appearance;

        public UltraListViewItem(object value, object[] subItemValues, Appearance appearance)
        {
            Value = value;
            Text = value == null ? string.Empty : value.ToString();
            if (subItemValues != null)
            {
                foreach (object subItemValue in subItemValues)
                {
                    SubItems.Add(subItemValue == null ? string.Empty : subItemValue.ToString());
                }
            }

            this.appearance = appearance;
        }

        public object Value { get; }

        public string Key
        {
            get { return Name; }
            set { Name = value; }
        }

        /// <summary>The item's own colours and image, made on first use.</summary>
        public Appearance Appearance
        {
            get { return appearance ?? (appearance = new Appearance()); }
            set
            {
                appearance = value;
                (ListView as UltraListView)?.ShowImage(this);
            }
        }

        /// <summary>Makes this the list's active (focused) item.</summary>
        public void Activate()
        {
            ((UltraListView)ListView).Activate(this);
        }

        /// <summary>Scrolls the list so that the item is shown.</summary>
        public void BringIntoView()
        {
            EnsureVisible();
        }
        /// <summary>The item's check box.</summary>
        public CheckState CheckState
        {
            get { return Checked ? CheckState.Checked : CheckState.Unchecked; }
            set { Checked = value != CheckState.Unchecked; }
        }
    }
}
