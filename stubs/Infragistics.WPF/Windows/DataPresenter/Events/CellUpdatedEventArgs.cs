// Stand-in for Infragistics.Windows.DataPresenter.Events.CellUpdatedEventArgs: an edited cell value was written to
// the data item.
using System;

namespace Infragistics.Windows.DataPresenter.Events
{
    public class CellUpdatedEventArgs : EventArgs
    {
        public CellUpdatedEventArgs(Cell cell)
        {
            Cell = cell;
        }

        public Cell Cell { get; private set; }

        public DataRecord Record
        {
            get { return Cell.Record; }
        }
    }
}
