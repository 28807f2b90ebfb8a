// Stand-in for DevExpress.XtraBars.BarCheckItem: a toggle command; a click flips Checked, and every
// change of Checked raises CheckedChanged.

namespace DevExpress.XtraBars
{
    public class BarCheckItem : BarItem
    {
        private bool isChecked;

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value)
                {
                    return;
                }
                isChecked = value;
                OnChanged();
                if (CheckedChanged != null)
                {
                    CheckedChanged(this, new ItemClickEventArgs(this, null));
                }
            }
        }

        public event ItemClickEventHandler CheckedChanged;

        internal override void PerformClick(BarItemLink link)
        {
            if (Enabled)
            {
                Checked = !Checked;
            }
            base.PerformClick(link);
        }
    }
}
