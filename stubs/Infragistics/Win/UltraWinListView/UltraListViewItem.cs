// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewItem: one entry of an UltraListView, on
// the plain ListViewItem; it shows its value's text, and its Key is the ListViewItem's Name. Its appearance is
// made on first use, and the list shows the image set on it.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewItem : ListViewItem
    {
        private Appearance appearance;
        private object value;

        public UltraListViewItem()
        {
        }

        public UltraListViewItem(object value, object[] subItemValues, Appearance appearance)
        {
            Value = value;
            if (subItemValues != null)
            {
                foreach (object subItemValue in subItemValues)
                {
                    SubItems.Add(subItemValue == null ? string.Empty : subItemValue.ToString());
                }
            }

            Appearance = appearance;
        }

        public object Value
        {
            get { return value; }
            set
            {
                this.value = value;
                Text = value == null ? string.Empty : value.ToString();
            }
        }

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
                if (appearance != null)
                {
                    appearance.Changed -= AppearanceChanged;
                }

                appearance = value;
                if (appearance != null)
                {
                    appearance.Changed += AppearanceChanged;
                }

                (ListView as UltraListView)?.ShowImage(this);
            }
        }

        private void AppearanceChanged(object sender, System.EventArgs e)
        {
            (ListView as UltraListView)?.ShowImage(this);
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
