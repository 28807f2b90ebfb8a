// Stand-in for Infragistics.Windows.DataPresenter.Events.RecordExpandingEventArgs: a record is about to expand.
using System.ComponentModel;

namespace Infragistics.Windows.DataPresenter.Events
{
    public class RecordExpandingEventArgs : CancelEventArgs
    {
        public RecordExpandingEventArgs(Record record)
        {
            Record = record;
        }

        public Record Record { get; private set; }
    }
}
