namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
    using System.Collections.ObjectModel;

    /// <summary>
    /// The highlights of the page shown, and which of them is the selected one (by its index).
    /// </summary>
    public class SelectionItemCollection : ObservableCollection<SelectionItem>
    {
        public int SelectedIndex { get; set; } = -1;
    }
}
