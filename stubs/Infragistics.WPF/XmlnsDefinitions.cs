// Stand-in for the Infragistics WPF XAML namespaces: the URIs that XAML files map to the stand-in's CLR namespaces.
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://infragistics.com/DataPresenter", "Infragistics.Windows.DataPresenter")]
