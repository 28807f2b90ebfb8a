namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
    using System.Windows.Input;
    using Galtarix.ProjectBuilder.Core.Services;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
    using Galtarix.Shared.WPF.Interactivity;
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// The view model of the document viewer pane: the document and page shown, the document set
    /// they come from, and the previous and next document of the subset shown.
    /// </summary>
    public class ViewerViewModel : ViewModelBase
    {
        public ViewerViewModel()
        {
            PrevDocCommand = new RelayCommand(p => DocumentSet.SelectedDocumentSubSet.GotoPreviousDocumentCommand.Execute(p),
                p => DocumentSet?.SelectedDocumentSubSet != null && DocumentSet.SelectedDocumentSubSet.GotoPreviousDocumentCommand.CanExecute(p));
            NextDocCommand = new RelayCommand(p => DocumentSet.SelectedDocumentSubSet.GotoNextDocumentCommand.Execute(p),
                p => DocumentSet?.SelectedDocumentSubSet != null && DocumentSet.SelectedDocumentSubSet.GotoNextDocumentCommand.CanExecute(p));
        }

        /// <summary>True while a locator dialog shows its results in the viewer.</summary>
        public bool IsInLocatorMode { get; set; }

        /// <summary>The document shown: the active document; another one is told to the other view models.</summary>
        public IDocument Document
        {
            get { return GetValue(() => Document); }
            set
            {
                if (value == Document)
                {
                    return;
                }

                SetValue(() => Document, value);
                Messenger.Send(new NewActiveDocumentMessage(value));
            }
        }

        public IPageInfo Page
        {
            get { return GetValue(() => Page); }
            set { SetValue(() => Page, value); }
        }

        /// <summary>The document set whose document is shown.</summary>
        public IDocumentSetViewModel DocumentSet
        {
            get { return GetValue(() => DocumentSet); }
            set { SetValue(() => DocumentSet, value); }
        }

        /// <summary>True while the page is shown in black and white.</summary>
        public bool IsShowingBlackAndWhite
        {
            get { return GetValue(() => IsShowingBlackAndWhite); }
            set { SetValue(() => IsShowingBlackAndWhite, value); }
        }

        /// <summary>The highlights on the page shown.</summary>
        public SelectionItemCollection Selections { get; } = new SelectionItemCollection();

        /// <summary>Tells the page shown (its index) and the document's page count.</summary>
        public event System.Action<int, int> ViewerPageChanged;

        /// <summary>Tells that the image shown was loaded again.</summary>
        public event System.Action ViewerImageChanged;

        /// <summary>Shows the page of the document; with loadImage its image is loaded again.</summary>
        public void SetPage(IPageInfo page, bool loadImage)
        {
            Page = page;
            ViewerPageChanged?.Invoke(page.PageIndex, Document?.Pages.Count ?? 0);
            if (loadImage)
            {
                ViewerImageChanged?.Invoke();
            }
        }

        /// <summary>The viewer through which the locator dialogs show their results.</summary>
        public IViewerLegacy DocumentViewerLegacy { get; set; }

        public ICommand PrevDocCommand { get; }

        public ICommand NextDocCommand { get; }
    }
}
