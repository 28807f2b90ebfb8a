// Stand-in for Infragistics.Windows.DataPresenter.XamDataGrid: a hierarchical data grid. Setting DataSource makes
// one data record per item, with child records for the items of the item's list properties.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Infragistics.Windows.DataPresenter.Events;

namespace Infragistics.Windows.DataPresenter
{
    public class XamDataGrid : Control
    {
        private IEnumerable _dataSource;

        public XamDataGrid()
        {
            Records = new RecordCollection();
        }

        public event EventHandler<RecordExpandingEventArgs> RecordExpanding;

        public event EventHandler<CellUpdatingEventArgs> CellUpdating;

        public event EventHandler<CellUpdatedEventArgs> CellUpdated;

        public IEnumerable DataSource
        {
            get { return _dataSource; }
            set
            {
                _dataSource = value;
                Records = RecordCollection.FromItems(this, value, null);
            }
        }

        public RecordCollection Records { get; private set; }

        public ObservableCollection<FieldLayout> FieldLayouts { get; } = new ObservableCollection<FieldLayout>();

        public SelectedItemHolder SelectedItems { get; } = new SelectedItemHolder();

        /// <summary>The grid's scrolling, once its panel is laid out; null before.</summary>
        public IScrollInfo ScrollInfo { get; set; }

        internal bool OnRecordExpanding(Record record)
        {
            var args = new RecordExpandingEventArgs(record);
            RecordExpanding?.Invoke(this, args);
            return !args.Cancel;
        }
    }
}
