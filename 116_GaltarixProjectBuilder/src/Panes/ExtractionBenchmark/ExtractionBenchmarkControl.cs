/*
 * Wraps the benchmark control in a WPF pane and connects its events to the project builder view
 * models and services. The control is created only at run time and is initialised empty; Start
 * later loads it with the active document subset and the current project. Start records that
 * subset as the last run, and the selection, document-viewer and hide-list handlers use it to move
 * between benchmark results and the document sets. Save and delete events flag the project as
 * modified. Progress events drive the shared progress dialog, which Start opens before the run and
 * closes after it.
 */
namespace Galtarix.ProjectBuilder.Panes.ExtractionBenchmark
{
    using System;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;
    using Galtarix.Shared.WPF.Classes;
    using Galtarix.Shared.WPF.Services;
    using Galtarix.ProjectBuilder.Core.Classes;
    using Galtarix.ProjectBuilder.Core.Services;
    using Galtarix.ProjectBuilder.Core.ViewModels;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
    using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
    using Galtarix.ProjectBuilder.Core.ViewModels.Project;
    using Galtarix.Transformation;
    using Galtarix.Transformation.Interfaces;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
    using Galtarix.TransConf.Repository.Interface;

    using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;
    using CscXFolder = Galtarix.Cascade.XDoc.CscXFolder;

    /// <summary>
    /// Interaction logic for ExtractionBenchmarkControl.xaml
    /// </summary>
    public partial class ExtractionBenchmarkControl : IExtractionBenchmarkView
    {
        /// <summary>
        /// Hosted control: ctlExtractionBenchmark
        /// </summary>
        private ctlExtractionBenchmark _ctrl = null;

        /// <summary>
        /// Benchmark type used when the control asks for a rerun; Start overwrites it, so a rerun
        /// repeats the type of the last Start call.
        /// </summary>
        private clsBenchmarkCommon.BenchmarkType _currentBenchmarkType = clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses;

        public ExtractionBenchmarkControl()
        {
            InitializeComponent();
            InitializeWrappedControl();

            // Registers this instance as the IExtractionBenchmarkView service each time the pane
            // loads, so code that resolves the view reaches this pane.
            Loaded += (s, args) => ServiceLocator.ReplaceServiceByRuntimeType(typeof(IExtractionBenchmarkView), this);
        }

        private void InitializeWrappedControl()
		{
			// Reads the default value of the design-mode property's metadata instead of querying a
			// live element, because no element exists yet at this point.
			var isInDesignMode = (bool)DependencyPropertyDescriptor
				.FromProperty(DesignerProperties.IsInDesignModeProperty, typeof(FrameworkElement))
				.Metadata.DefaultValue;

			// The code-behind is actually run at the Designer at VS. 
			// Any attempt to create the control inside of VS will fail horribly for newly created projects
			// Therefore we do not instantiate it till we actually run the program
			if (!isInDesignMode)
			{
				// Setting Child before CreateControl places the control inside the host before its
				// handle is created; all event handlers are attached before the first Init call.
				_ctrl = new ctlExtractionBenchmark(){AllowClose = false};
				host.Child = _ctrl;
				_ctrl.CreateControl();
			    _ctrl.HelpRequested += _ctrl_HelpRequested;
			    _ctrl.BenchmarkStartRequested += _ctrl_BenchmarkStartRequested;
			    _ctrl.InitRequested += _ctrl_InitRequested;
			    _ctrl.SelectionChanged += _ctrl_SelectionChanged;
                _ctrl.DisplayDocumentViewer += OnDisplayDocumentViewer;
                _ctrl.HideSelectionList += _ctrl_HideSelectionList;
                _ctrl.DisplaySelectionList += _ctrl_DisplaySelectionList;
                _ctrl.DocumentSelected += OnDocumentSelected;
                _ctrl.BenchmarkSaved += OnBenchmarkSaved;
                _ctrl.BenchmarkDeleted += OnBenchmarkDeleted;
                _ctrl.UpdateProgressBar += OnUpdateProgressBar;
                _ctrl.UpdateProgressLabel += OnUpdateProgressLabel;
                _ctrl.DocumentExtractionRequested += OnDocumentExtractionRequested;
				// The first Init passes no folder, project or window, so the control starts empty
				// until Start supplies real data.
				_ctrl.Init(null, null, null, _currentBenchmarkType);
			}
        }

        /// <summary>
        /// Runs extraction of one document with the given class, using a processing object built
        /// fresh from the current project on each request.
        /// </summary>
        private void OnDocumentExtractionRequested(CscClass extractionclass, CscXDocument xdocument)
        {
            var project = ServiceLocator.GetService<ISharedViewModel>().CurrentProject.CscProject;
            var documentProcessingsService = new DocumentProcessing(project);
            documentProcessingsService.ExtractDocument(xdocument, extractionclass, null);
            
        }

        private void OnBenchmarkDeleted()
        {
            MarkProjectAsModified();
        }

        private void OnBenchmarkSaved()
        {
            MarkProjectAsModified();
        }
        
        /// <summary>
        /// Sends ProjectModifiedMessage only when IsKtmProjectBuilder is false; otherwise saving or
        /// deleting a benchmark leaves the project's modified state unchanged.
        /// </summary>
        private void MarkProjectAsModified()
        {
            var isKtmProjectBuilder = ServiceLocator.GetService<ISharedViewModel>().IsKtmProjectBuilder;

            if (!isKtmProjectBuilder)
            {
                Messenger.Default.Send(new ProjectModifiedMessage());
            }
        }

        /// <summary>
        /// Called by the control as it works through documents; the dialog's maximum is the
        /// document count that Start passed when it opened the dialog.
        /// </summary>
        private void OnUpdateProgressBar(int currentDocIndex)
        {
            var projectBuilderDialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();

            // On cancel, the flag tells the running benchmark to stop and the form is reset, but
            // the dialog is still updated with the current index below.
            if (projectBuilderDialogService.ProgressDialogIsCanceled())
            {
                _ctrl.ClsBenchmarkExt.CancelPerformBenchmark = true;
                _ctrl.ResetForm();
            }

            projectBuilderDialogService.UpdateProgressDialog(currentDocIndex);
        }

        private void OnUpdateProgressLabel(string text)
        {
            var projectBuilderDialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();
            // Shows the given text in the progress dialog under the Extraction Benchmark caption.
            projectBuilderDialogService.UpdateProgressDialogSettings(ExtractionBenchmarkControl_lng.ExtractionBenchmark,  text, false, true);
        }

        /// <summary>
        /// Selects the benchmark document by its ID; only docId is passed on to SelectDocumentById.
        /// </summary>
        public void OnDocumentSelected(int docIndex, int docId)
        {
            var context = DataContext as ProjectBuilderViewModel;

            if (context == null)
            {
                throw new Exception("Internal error: Expected that data context is ProjectBuilderViewModel.");
            }

            SelectDocumentById(context, docId);
        }

        /// <summary>
        /// Makes the Selection document set the active one so that documents the benchmark put
        /// there become visible.
        /// </summary>
        public void _ctrl_DisplaySelectionList()
        {
            var context = DataContext as ProjectBuilderViewModel;

            if (context == null)
            {
                throw new Exception("Internal error: Expected data context is PB view model");
            }

            var manager = context.DocSetManagementViewModel;
            manager.ActiveDocSetViewModel = manager.Selection;
        }

        /// <summary>
        /// Empties the Selection set, then restores the document set and subset the last benchmark
        /// ran on. This happens only if that set is still among the loaded sets; with no recorded
        /// run it stops after clearing.
        /// </summary>
        public void _ctrl_HideSelectionList()
        {
            var context = DataContext as ProjectBuilderViewModel;

            if (context == null)
            {
                throw new Exception("Internal error: Expected data context is PB view model");
            }

            var manager = context.DocSetManagementViewModel;
            var lastRunDocSet = context.ExtractionBenchmarkViewModel.LastRunDocumentSubSetViewModel;
            manager.Selection.ClearSelectionCommand.Execute(null);
            if (lastRunDocSet == null)
                return;
            manager.Selection.ClearSelectionCommand.Execute(null);
            if (manager.AllDocSetVMs.Contains(lastRunDocSet.ParentDocumentSetVm))
            {
                manager.ActiveDocSetViewModel = lastRunDocSet.ParentDocumentSetVm;
                manager.ActiveDocSetViewModel.SelectedDocumentSubSet = lastRunDocSet;
            }
        }


        /// <summary>
        /// Hands the request to the benchmark view model's command; neither argument is used for
        /// that.
        /// </summary>
        public void OnDisplayDocumentViewer(int docIndex, int docId)
        {
            var context = DataContext as ProjectBuilderViewModel;

            if (context == null)
            {
                throw new Exception("Internal error: Expected that data context is ProjectBuilderViewModel.");
            }


            context.ExtractionBenchmarkViewModel.DisplayDocumentViewerCommand.Execute(null);
        }

        /// <summary>
        /// Copies the documents chosen in the benchmark results into the Selection document set and
        /// makes it active. Each copy carries the extracted field values from its benchmark
        /// document, so the list shows benchmark results and not stored ones. A null array does
        /// nothing.
        /// </summary>
        private void _ctrl_SelectionChanged(CscDocNode[] docNodes)
        {
            if (docNodes != null)
            {
                var context = DataContext as ProjectBuilderViewModel;

                if (context == null)
                {
                    throw new Exception("Internal error: Expected data context is PB view model");
                }

                var manager = context.DocSetManagementViewModel;
                var lastRunDocSet = context.ExtractionBenchmarkViewModel.LastRunDocumentSubSetViewModel;
                var docList = new ObservableCollection<IDocument>();

                // Documents are copied only while the set the benchmark ran on is still loaded.
                if (manager.AllDocSetVMs.Contains(lastRunDocSet.ParentDocumentSetVm))
                {
                    foreach (var node in docNodes)
                    {
                        // Node LongTag values are document IDs within the subset the benchmark ran
                        // on; an ID that is not found is skipped and not added to docList.
                        var doc = lastRunDocSet.DocumentSubSet.GetDocumentById(node.LongTag);
                        if (doc != null)
                            docList.Add(doc);
                    }


                    // The Selection set is cleared and its active document and selected list are
                    // reset before adding copies, so earlier picks do not stay behind.
                    manager.Selection.ClearSelectionCommand.Execute(null);
                    manager.ActiveDocSetViewModel = manager.Selection;
                    manager.ActiveDocSetViewModel.SelectedDocumentSubSet.ActiveDocument = null;
                    manager.ActiveDocSetViewModel.SelectedDocumentSubSet.SelectedDocuments.Clear();
                    foreach (var document in docList)
                    {

                        var sel = manager.Selection.SelectedDocumentSubSet.DocumentSubSet;
                        // The copy keeps the source document's ID, which the lookup in the
                        // benchmark results depends on.
                        var newDoc = sel.ParentDocumentSet.Add(document, document.Classname, false, document.ID);
                        sel.AddReference(newDoc);
                        // First throws if no benchmark document has this ID, so every copied
                        // document must appear in the last run's results.
                        var benchmarkDocument = _ctrl.ClsBenchmarkExt.BenchmarkDocuments.First(bmDoc => bmDoc.DocID == document.ID);
                        CopyDocmentMetaDataFromBenchmarkDocument(newDoc, benchmarkDocument);

                    }

                    // Records the run's subset and the pane name as where the selection came from.
                    manager.Selection.SetSelectionSource(lastRunDocSet, ExtractionBenchmarkControl_lng.ExtractionBenchmark);
                }
            }
        }

        

        /// <summary>
        /// Writes each benchmark field into metadata key "F_" plus the field name, and its
        /// confidence into "FC_" plus the field name. A field is rewritten only when its stored
        /// value is missing, null, not a string, or differs from the extracted text. When it
        /// matches, the confidence already stored is also left alone.
        /// </summary>
        private void CopyDocmentMetaDataFromBenchmarkDocument(IDocument document, clsBenchmarkExtraction.BenchmarkDocument benchMarkDoc)
        {
            
            
            foreach(var field in benchMarkDoc.DocumentFields)
            {
                var fieldName = "F_" + field.Name;
                var confidenceName = "FC_" + field.Name;
                

                if (!document.Metadata.ContainsKey(fieldName) || document.Metadata[fieldName].Value == null  || document.Metadata[fieldName].Value.GetType() != typeof(string) || (string)document.Metadata[fieldName].Value != field.ExtractedText)
                {
                    document.Metadata[fieldName].Value =field.ExtractedText;
                    var confidence = 0.0;
                    // The last character of the confidence text is removed before parsing. For
                    // example "85%" becomes "85" and is stored as 0.85; text that does not parse
                    // stores 0.
                    if (double.TryParse(field.ExtractedConfidence.Substring(0, field.ExtractedConfidence.Length-1), out confidence))
                    {
                        document.Metadata[confidenceName].Value = confidence / 100.0;
                    }
                    else
                    {
                        document.Metadata[confidenceName].Value = 0;
                    }
                    

                }
               
            }

            // The flag is written only when the key is missing, so an existing value is never
            // changed here.
            if (!document.Metadata.ContainsKey("DataLoadedExtraction"))
            {
                document.Metadata["DataLoadedExtraction"].Value =true;

            }


        }
        

        private void _ctrl_BenchmarkStartRequested()
        {
            Start(_currentBenchmarkType);
        }

        /// <summary>
        /// Fills the control's project reference from the view model; if the DataContext is not a
        /// ProjectBuilderViewModel, proj keeps whatever the caller passed in.
        /// </summary>
        private void _ctrl_InitRequested(ref CscProject proj)
        {
            ProjectBuilderViewModel context = DataContext as ProjectBuilderViewModel;

	        if (context != null)
	        {
                proj = context.ProjectViewModel.CscProject;
	        }
        }

        private void _ctrl_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
        {
            _ctrl.InternalShowHelp();
        }


        /// <summary>
        /// Runs a benchmark of the given type on the active document subset. Uses the class
        /// selected in the project tree if there is one; otherwise extractionClass is null.
        /// </summary>
        public void Start(clsBenchmarkCommon.BenchmarkType benchmarkType)
        {
            var docSetService = ServiceLocator.GetService<IDocSetService>();
            var context = DataContext as ProjectBuilderViewModel;
            if (context == null)
            {
                throw new Exception("Internal error: Expected data context is PB view model");
            }
            var viewModel = context.ExtractionBenchmarkViewModel;
            var manager = context.DocSetManagementViewModel;
            CscClass extractionClass = null;
            var shared = ServiceLocator.GetService<ISharedViewModel>();
            var dialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();
            var treeSelection = ServiceLocator.GetService<IProjectTreeSelection>();
            if (treeSelection.SelectedClass != null)
            {
                extractionClass = treeSelection.SelectedClass.CscClass;
            }

            // Refuses to run when there is no active set or subset, the subset is empty, or the
            // set is neither a benchmark set nor an extraction training set. Without a dialog
            // service it returns without any message.
            if (manager.ActiveDocSetViewModel == null || manager.ActiveDocSetViewModel.SelectedDocumentSubSet == null || manager.ActiveDocSetViewModel.SelectedDocumentSubSet.DocumentSubSet.Documents.Count == 0 || (!manager.ActiveDocSetViewModel.IsBenchmarkSet  && !manager.ActiveDocSetViewModel.IsExtractionTrainingSet))
            {
                if (dialogService == null)
                {
                    return;
                }

                // The GUI is disabled around the message box and re-enabled afterwards; the same
                // pattern is used for the save prompt below.
                dialogService.SetGUIEnabled(false);
                dialogService.ShowMessageBox(ExtractionBenchmarkControl_lng.CannotExecute,
                    MessageBoxButton.OK, MessageBoxImage.Asterisk);
                dialogService.SetGUIEnabled(true);
                return;
            }

                // A modified document set must be saved before the run; Cancel aborts the run and
                // OK saves, then continues.
                if (manager.ActiveDocSetViewModel.IsModified)
                {
                    if (dialogService == null)
                    {
                        return;
                    }
                    dialogService.SetGUIEnabled(false);
                    MessageBoxResult result = dialogService.ShowMessageBox(ExtractionBenchmarkControl_lng.MESSAGE_NeedToSaveDocSetForBenchmark, MessageBoxButton.OKCancel, MessageBoxImage.None);
                    dialogService.SetGUIEnabled(true);
                    if (result == MessageBoxResult.Cancel)
                    {
                        return;
                    }
                    manager.ActiveDocSetViewModel.SaveDocumentSet();
                }

            
            var appView = ((IWindowProperties) ServiceLocator.GetService<IMainView>()).GetWindow() as ApplicationView;
            var converter = new DocumentSubSetToXFolderConverter(shared.CurrentProject.CscProject);
            CscXFolder xStartFolder;
            // Batch view keeps the subset's folder structure in the XFolder; otherwise the
            // documents are put into one flat folder.
            if (manager.IsInBatchView)
            {
                xStartFolder = converter.ToXFolder(manager.ActiveDocSetViewModel.SelectedDocumentSubSet.DocumentSubSet);
            }
            else
            {
                xStartFolder = converter.ToFlatXFolder(manager.ActiveDocSetViewModel.SelectedDocumentSubSet.DocumentSubSet);
            } 
            _currentBenchmarkType = benchmarkType;
            var projecttype = shared.CurrentProject.ProjectType;
            // The control is re-initialised with the new folder, project, window, type, class and
            // project type before every run.
            _ctrl.Init(xStartFolder, shared.CurrentProject.CscProject, appView, benchmarkType, extractionClass, projecttype);
                // This subset is what the selection, hide-list and document-selection handlers
                // later treat as the last benchmark run.
                viewModel.LastRunDocumentSubSetViewModel = docSetService.SelectedDocumentSubSet;
                // Without a dialog service the benchmark runs with no progress dialog;
                // cancellation is then only checked in OnUpdateProgressBar, which needs the
                // service.
                if (dialogService == null)
                {
                    _ctrl.Start(extractionClass);
                return;
                }
                var owner = ((IWindowProperties)ServiceLocator.GetService<IMainView>()).GetWindow() as Window;
                // The progress dialog's maximum is the subset's document count and it is owned by
                // the main window.
                dialogService.ShowProgressDialog(ExtractionBenchmarkControl_lng.ExtractionBenchmark, ExtractionBenchmarkControl_lng.PerformingBenchmark, manager.ActiveDocSetViewModel.SelectedDocumentSubSet.DocumentSubSet.Documents.Count, true, false, 500, 750, owner);

                

                // The dialog is hidden after Start returns, so the run completes within this call.
                _ctrl.Start(extractionClass);
            dialogService.HideProgressDialog();
        }

        #region IExtractionBenchmarkView Members

        public string FriendlyName
        {
            get { return "Extraction Benchmark UI"; }
        }

        /// <summary>
        /// Resets the hosted control's form; the recorded last run and the benchmark type are not
        /// changed.
        /// </summary>
        public void Clear()
        {
            _ctrl.ResetForm();
        }

        #endregion

        /// <summary>
        /// Activates the document set and subset of the last benchmark run and makes the document
        /// with docId both the selected document and the active one. If the service is missing, or
        /// that set is no longer loaded, nothing changes. An unknown ID leaves the subset active
        /// with no document selected and a null active document.
        /// </summary>
        private static void SelectDocumentById(ProjectBuilderViewModel context, int docId)
        {
            // first, make sure the current document set is also just the one the benchmark control is showing!
            var docSetService = ServiceLocator.GetService<IDocSetService>();
            if (docSetService == null)
            {
                return;
            }
            var benchmarkDocumentSubset = context.ExtractionBenchmarkViewModel.LastRunDocumentSubSetViewModel;
            if (!docSetService.AllDocSetVMs.Contains(benchmarkDocumentSubset.ParentDocumentSetVm))
            {
                // the user has switched off all docsets but the one that we did run the benchmark on in this pane, so abort and return
                return;
            }
            var doc = benchmarkDocumentSubset.DocumentSubSet.GetDocumentById(docId);
            // The subset's previous selection is cleared before switching, so only the requested
            // document ends up selected.
            benchmarkDocumentSubset.SelectedDocuments.Clear();
            docSetService.ActiveDocSetViewModel = benchmarkDocumentSubset.ParentDocumentSetVm;
            docSetService.SelectedDocumentSubSet = benchmarkDocumentSubset;
            if (doc != null)
                docSetService.SelectedDocuments.Add(doc);
            docSetService.ActiveDocument = doc;
        }
    }
}
