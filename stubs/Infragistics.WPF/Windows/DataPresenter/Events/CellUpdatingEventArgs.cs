// Stand-in for Infragistics.Windows.DataPresenter.Events.CellUpdatingEventArgs: an edited cell value is about to be
// written to the data item (Cell.Value is still the old value).
using System;

namespace Infragistics.Windows.DataPresenter.Events
{
    public class CellUpdatingEventArgs : EventArgs
    {
        public CellUpdatingEventArgs(Cell cell)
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
