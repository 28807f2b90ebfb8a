// Stand-in for Infragistics.Windows.DataPresenter.Record: a row of the grid, expandable when it has child records.
namespace Infragistics.Windows.DataPresenter
{
    public abstract class Record
    {
        private bool _isExpanded;

        protected Record(XamDataGrid dataPresenter, Record parentRecord)
        {
            DataPresenter = dataPresenter;
            ParentRecord = parentRecord;
        }

        public XamDataGrid DataPresenter { get; private set; }

        public Record ParentRecord { get; private set; }

        /// <summary>The nearest data record above this one.</summary>
        public DataRecord ParentDataRecord
        {
            get
            {
                var parent = ParentRecord;
                while (parent != null && !(parent is DataRecord))
                    parent = parent.ParentRecord;
                return (DataRecord)parent;
            }
        }

        public abstract RecordCollection ViewableChildRecords { get; }

        /// <summary>Expanding asks the grid first (RecordExpanding), which may cancel it.</summary>
        public bool IsExpanded
        {
            get { return _isExpanded; }
            set
            {
                if (value && !_isExpanded && DataPresenter != null && !DataPresenter.OnRecordExpanding(this))
                    return;
                _isExpanded = value;
            }
        }
    }
}
