// Stand-in for Infragistics.Win.ValueList: an ordered list of data values with the texts shown for
// them, kept sorted when SortStyle asks for it. Combo editors show it; a grid cell drops it down
// while the cell is edited, and then SelectedItemIndex and IsDroppedDown follow that drop-down.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class ValueList : IValueList
    {
        private ValueListSortStyle sortStyle;
        private int selectedItemIndex = -1;
        private bool sorting;

        public ValueList()
        {
            ValueListItems = new ValueListItemsCollection(this);
        }

        /// <summary>A value list with a key (kept as set).</summary>
        public ValueList(int key) : this()
        {
            Key = key;
        }

        public int Key { get; }

        public ValueListItemsCollection ValueListItems { get; }

        /// <summary>Kept as set; the items show their text.</summary>
        public ValueListDisplayStyle DisplayStyle { get; set; }

        public ValueListSortStyle SortStyle
        {
            get { return sortStyle; }
            set { sortStyle = value; OnItemChanged(); }
        }

        public int ItemCount
        {
            get { return ValueListItems.Count; }
        }

        public int SelectedItemIndex
        {
            get { return Editor != null ? Editor.SelectedIndex : selectedItemIndex; }
            set
            {
                selectedItemIndex = value >= 0 && value < ItemCount ? value : -1;
                if (Editor != null && selectedItemIndex < Editor.Items.Count)
                {
                    Editor.SelectedIndex = selectedItemIndex;
                }
            }
        }

        public bool IsDroppedDown
        {
            get { return Editor != null && Editor.DroppedDown; }
        }

        public object GetValue(string text, ref int index)
        {
            for (int i = 0; i < ValueListItems.Count; i++)
            {
                if (ValueListItems[i].DisplayText == text)
                {
                    index = i;
                    return ValueListItems[i].DataValue;
                }
            }

            index = -1;
            return null;
        }

        /// <summary>The first item with that data value, or Nothing.</summary>
        public ValueListItem FindByDataValue(object dataValue)
        {
            return ValueListItems.FirstOrDefault(item => Equals(item.DataValue, dataValue));
        }

        public object GetValue(int index)
        {
            return index >= 0 && index < ValueListItems.Count ? ValueListItems[index].DataValue : null;
        }

        public string GetText(object dataValue, ref int index)
        {
            for (int i = 0; i < ValueListItems.Count; i++)
            {
                // An enumeration's item shows for the number it stands for (an integer column's value).
                object itemValue = ValueListItems[i].DataValue;
                if (Equals(itemValue, dataValue) || itemValue is Enum && dataValue is int && Convert.ToInt32(itemValue) == (int)dataValue)
                {
                    index = i;
                    return ValueListItems[i].DisplayText;
                }
            }

            index = -1;
            return null;
        }

        /// <summary>The drop-down that shows this list while a grid cell edits with it.</summary>
        internal ComboBox Editor { get; set; }

        /// <summary>Raised after items were added, removed, changed or re-sorted.</summary>
        internal event EventHandler Changed;

        internal void OnItemChanged()
        {
            if (sorting)
            {
                return;
            }

            if (sortStyle != ValueListSortStyle.None)
            {
                sorting = true;
                try
                {
                    ValueListItems.Reorder(sortStyle == ValueListSortStyle.AscendingByValue
                        ? ValueListItems.OrderBy(item => item.DataValue, Comparer<object>.Create(Comparer.Default.Compare))
                        : ValueListItems.OrderBy(item => item.DisplayText, StringComparer.CurrentCultureIgnoreCase));
                }
                finally
                {
                    sorting = false;
                }
            }

            Changed?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Kept as set.</summary>
        public Appearance Appearance { get; set; } = new Appearance();

        /// <summary>A new list with copies of the items (same values and texts) and the same sort style.</summary>
        public ValueList Clone()
        {
            var copy = new ValueList(Key) { DisplayStyle = DisplayStyle };
            foreach (ValueListItem item in ValueListItems) copy.ValueListItems.Add(item.DataValue, item.DisplayText);
            copy.SortStyle = SortStyle;
            return copy;
        }
    }
}
