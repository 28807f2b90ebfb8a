// Stand-in for Infragistics.Windows.DataPresenter.UnboundField: a column that no property of the data item backs.
namespace Infragistics.Windows.DataPresenter
{
    public class UnboundField : Field
    {
    }
}
