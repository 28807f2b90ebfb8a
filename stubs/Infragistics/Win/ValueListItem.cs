// Stand-in for Infragistics.Win.ValueListItem: one entry of a value list, a data value and the text
// shown for it (the value's own text unless DisplayText is set).

namespace Infragistics.Win
{
    public class ValueListItem
    {
        private object dataValue;
        private string displayText;
        private System.Windows.Forms.CheckState checkState;

        public ValueListItem()
        {
        }

        public ValueListItem(object dataValue) : this(dataValue, null)
        {
        }

        public ValueListItem(object dataValue, string displayText)
        {
            this.dataValue = dataValue;
            this.displayText = displayText;
        }

        public object DataValue
        {
            get { return dataValue; }
            set { dataValue = value; Owner?.OnItemChanged(); }
        }

        public string DisplayText
        {
            get { return displayText ?? (dataValue == null ? string.Empty : dataValue.ToString()); }
            set { displayText = value; Owner?.OnItemChanged(); }
        }

        /// <summary>Names the sub-objects whose resources the designer applies; nothing reads it here.</summary>
        public string ForceApplyResources { get; set; }

        /// <summary>Whether an option set shows the item checked when no value is chosen yet.</summary>
        public System.Windows.Forms.CheckState CheckState
        {
            get { return checkState; }
            set { checkState = value; Owner?.OnItemChanged(); }
        }

        public Appearance Appearance { get; set; } = new Appearance();

        internal ValueList Owner { get; set; }

        public override string ToString()
        {
            return DisplayText;
        }
    }
}
