// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): an entry of
// a selection list: the value kept and the text shown for it.
namespace Galtarix.Locator.Core.Models
{
    /// <summary>
    /// A list entry: two entries are equal when their values are, so a list that adds only new entries keeps one
    /// entry a value.
    /// </summary>
    public abstract class DataDisplayItem<T>
    {
        public string DisplayName { get; set; }

        public T Value { get; set; }

        public override bool Equals(object obj)
        {
            return obj is DataDisplayItem<T> other && GetType() == other.GetType() && Equals(Value, other.Value);
        }

        public override int GetHashCode()
        {
            return Value == null ? 0 : Value.GetHashCode();
        }

        public override string ToString()
        {
            return DisplayName;
        }
    }

    /// <summary>
    /// An entry with a text value (a table model's name); the empty entry stands for none.
    /// </summary>
    public class StringDataDisplayItem : DataDisplayItem<string>
    {
        public StringDataDisplayItem()
        {
            DisplayName = string.Empty;
            Value = string.Empty;
        }
    }

    /// <summary>
    /// An entry with a number value (a global column id); the empty entry, -1, stands for none.
    /// </summary>
    public class IntegerDataDisplayItem : DataDisplayItem<int>
    {
        public IntegerDataDisplayItem()
        {
            DisplayName = string.Empty;
            Value = -1;
        }
    }
}
