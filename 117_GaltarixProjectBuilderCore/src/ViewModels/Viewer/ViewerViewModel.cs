namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;

    /// <summary>
    /// The view model of the document viewer pane.
    /// </summary>
    public class ViewerViewModel : ViewModelBase
    {
        /// <summary>True while a locator dialog shows its results in the viewer.</summary>
        public bool IsInLocatorMode { get; set; }
    }
}
