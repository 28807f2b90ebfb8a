// Stand-in for Infragistics.Windows.DataPresenter.Cell: the value of one field of a data record.
namespace Infragistics.Windows.DataPresenter
{
    public class Cell
    {
        public Cell(DataRecord record, Field field, object value)
        {
            Record = record;
            Field = field;
            Value = value;
        }

        public DataRecord Record { get; private set; }

        public Field Field { get; private set; }

        public object Value { get; set; }
    }
}
