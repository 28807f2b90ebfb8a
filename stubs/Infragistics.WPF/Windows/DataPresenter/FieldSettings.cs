// Stand-in for Infragistics.Windows.DataPresenter.FieldSettings: how a field's cells are shown.
using System.Windows;

namespace Infragistics.Windows.DataPresenter
{
    public class FieldSettings
    {
        public Style CellValuePresenterStyle { get; set; }
    }
}
