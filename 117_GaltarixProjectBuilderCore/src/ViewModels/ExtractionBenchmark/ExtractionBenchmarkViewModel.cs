namespace Galtarix.ProjectBuilder.Core.ViewModels
{
    using System.Windows.Input;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
    using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
    using Galtarix.Shared.WPF.Interactivity;

    /// <summary>
    /// The extraction benchmark pane's state: the subset that the last run benchmarked, whose
    /// documents the pane's results select.
    /// </summary>
    public class ExtractionBenchmarkViewModel : ViewModelBase
    {
        public ExtractionBenchmarkViewModel()
        {
            // The viewer pane is shown as the documents list shows it.
            DisplayDocumentViewerCommand = new RelayCommand(o => Messenger.Send(new SetUiVisibilityMessage(typeof(ViewerViewModel), true)));
        }

        public IDocumentSubSetViewModel LastRunDocumentSubSetViewModel { get; set; }

        public ICommand DisplayDocumentViewerCommand { get; }
    }
}
