// Stand-in for Infragistics.Windows.DataPresenter.DataRecord: the record of one data item; its child records are
// the items of the item's list properties (strings aside).
using System.Collections;
using System.Linq;

namespace Infragistics.Windows.DataPresenter
{
    public class DataRecord : Record
    {
        private RecordCollection _children;

        public DataRecord(XamDataGrid dataPresenter, object dataItem, Record parentRecord)
            : base(dataPresenter, parentRecord)
        {
            DataItem = dataItem;
        }

        public object DataItem { get; private set; }

        public override RecordCollection ViewableChildRecords
        {
            get
            {
                if (_children == null)
                {
                    // Items of every list property become direct child DataRecords, built once on
                    // first read; Infragistics groups them under one ExpandableFieldRecord per
                    // property.
                    var lists = DataItem == null
                        ? Enumerable.Empty<object>()
                        : DataItem.GetType().GetProperties()
                                  .Where(p => p.GetIndexParameters().Length == 0 && p.PropertyType != typeof(string) && typeof(IEnumerable).IsAssignableFrom(p.PropertyType))
                                  .Select(p => p.GetValue(DataItem, null)).OfType<IEnumerable>().SelectMany(items => items.Cast<object>());
                    _children = RecordCollection.FromItems(DataPresenter, lists.ToList(), this);
                }
                return _children;
            }
        }
    }
}
