// Stand-in for the selection of Infragistics.Windows.DataPresenter.XamDataGrid (SelectedItems): the selected records.
using System.Collections.ObjectModel;

namespace Infragistics.Windows.DataPresenter
{
    public class SelectedItemHolder
    {
        public Collection<Record> Records { get; } = new Collection<Record>();
    }
}
