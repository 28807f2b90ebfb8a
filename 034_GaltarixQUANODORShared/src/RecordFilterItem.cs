/*
 * Carries one field cut from a line and the index where the next field starts, or -1 when the line
 * is finished.
 */
namespace Galtarix.QUANODOR.Shared
{
    public class RecordFilterItem
    {
        public string Field;
        public int NextFieldStartIndex;

        public RecordFilterItem(string field, int nextFieldStartIndex)
        {
            Field = field;
            NextFieldStartIndex = nextFieldStartIndex;
        }

        public RecordFilterItem()
        {
        }
    }
}
