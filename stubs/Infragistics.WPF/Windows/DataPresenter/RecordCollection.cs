// Stand-in for Infragistics.Windows.DataPresenter.RecordCollection: the records of one level of the grid.
using System.Collections;
using System.Collections.ObjectModel;
using System.Linq;

namespace Infragistics.Windows.DataPresenter
{
    public class RecordCollection : Collection<Record>
    {
        internal static RecordCollection FromItems(XamDataGrid dataPresenter, IEnumerable items, Record parentRecord)
        {
            var records = new RecordCollection();
            foreach (var item in (items ?? Enumerable.Empty<object>()).Cast<object>())
                records.Add(new DataRecord(dataPresenter, item, parentRecord));
            return records;
        }

        /// <summary>Expands every record of this level, and with recursive those below too.</summary>
        public void ExpandAll(bool recursive)
        {
            foreach (var record in this)
            {
                record.IsExpanded = true;
                if (recursive)
                    record.ViewableChildRecords.ExpandAll(true);
            }
        }
    }
}
