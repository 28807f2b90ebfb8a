// Stand-in for Infragistics.Windows.DataPresenter.Field: a column bound to the data item's property of its name.
namespace Infragistics.Windows.DataPresenter
{
    public class Field
    {
        public string Name { get; set; }

        public object Label { get; set; }

        public FieldSettings Settings { get; set; }
    }
}
