// Stand-in for Infragistics.Windows.DataPresenter.FieldLayout: the fields (columns) that the grid shows.
using System.Collections.ObjectModel;

namespace Infragistics.Windows.DataPresenter
{
    public class FieldLayout
    {
        public Collection<Field> Fields { get; } = new Collection<Field>();
    }
}
