// Stand-in for Infragistics.Win.IValueList: what a grid cell uses of the list that maps its data
// values to shown texts and drops down while the cell is edited.

namespace Infragistics.Win
{
    public interface IValueList
    {
        /// <summary>The data value of the item showing the given text; index is set to its position or -1.</summary>
        object GetValue(string text, ref int index);

        /// <summary>The data value of the item at the index, or Nothing.</summary>
        object GetValue(int index);

        /// <summary>The text of the item holding the data value; index is set to its position or -1.</summary>
        string GetText(object dataValue, ref int index);

        /// <summary>The item selected in the drop-down while it is shown, else the last one set.</summary>
        int SelectedItemIndex { get; set; }

        int ItemCount { get; }

        bool IsDroppedDown { get; }
    }
}
