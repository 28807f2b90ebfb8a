// Stand-in for Infragistics.Windows.DataPresenter.CellValuePresenter: the element that shows a cell; a style's
// template can bind to its record.
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Windows.DataPresenter
{
    public class CellValuePresenter : ContentControl
    {
        public static readonly DependencyProperty RecordProperty =
            DependencyProperty.Register("Record", typeof(Record), typeof(CellValuePresenter));

        public Record Record
        {
            get { return (Record)GetValue(RecordProperty); }
            set { SetValue(RecordProperty, value); }
        }
    }
}
