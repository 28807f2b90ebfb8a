// Stand-in for Infragistics.Win.UltraWinToolbars.ComboBoxTool: a tool that offers the entries of its ValueList; the
// chosen entry is SelectedIndex (Value its data value). Choosing an entry raises the manager's ToolValueChanged.
namespace Infragistics.Win.UltraWinToolbars
{
    public class ComboBoxTool : ToolBase
    {
        private int selectedIndex = -1;

        public ComboBoxTool(string key) : base(key)
        {
        }

        public ValueList ValueList { get; set; } = new ValueList();

        /// <summary>The chosen entry's index; -1 where none is chosen or the entry left the list.</summary>
        public int SelectedIndex
        {
            get { return selectedIndex < ValueList.ValueListItems.Count ? selectedIndex : -1; }
            set
            {
                int index = value >= 0 && value < ValueList.ValueListItems.Count ? value : -1;
                if (index == selectedIndex) return;
                selectedIndex = index;
                SelectedIndexSet?.Invoke();
                Manager?.OnToolValueChanged(this);
            }
        }

        /// <summary>Raised when the chosen entry changes, so that the toolbar shows it.</summary>
        internal event System.Action SelectedIndexSet;

        /// <summary>The data value of the chosen entry; setting it chooses the entry of that value (none where no entry has it).</summary>
        public object Value
        {
            get { return SelectedIndex < 0 ? null : ValueList.ValueListItems[SelectedIndex].DataValue; }
            set
            {
                ValueListItem item = ValueList.FindByDataValue(value);
                SelectedIndex = item == null ? -1 : ValueList.ValueListItems.IndexOf(item);
            }
        }

        /// <summary>The chosen entry (Nothing when none is chosen).</summary>
        public ValueListItem SelectedItem
        {
            get { return SelectedIndex < 0 ? null : ValueList.ValueListItems[SelectedIndex]; }
            set { SelectedIndex = value == null ? -1 : ValueList.ValueListItems.IndexOf(value); }
        }

        /// <summary>Kept as set.</summary>
        public Appearance EditAppearance { get; set; } = new Appearance();

        public VerticalDisplayStyle VerticalDisplayStyle { get; set; }
    }
}
