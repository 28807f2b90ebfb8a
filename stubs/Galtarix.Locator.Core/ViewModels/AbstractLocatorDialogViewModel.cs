// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the base of
// a locator dialog's view model.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.UI.Core;

namespace Galtarix.Locator.Core.ViewModels
{
    /// <summary>
    /// The dialog of a locator definition of a class: its tabs (the locator's own, then the test tab), the
    /// document that it is tested on and the results found there. Help shows the topic that HelpId gives.
    /// </summary>
    public abstract class AbstractLocatorDialogViewModel : AbstractBaseViewModel
    {
        private readonly Action<int> _showHelpAction;
        private AbstractLocatorTabViewModel _selectedTab;
        private CscXDocument _xDocument;

        protected AbstractLocatorDialogViewModel(CscProject cscProject, CscClass cscClass, CscLocatorDef cscLocator, IDocumentViewer viewer, Action<int> showHelpAction = null, Action modifiedAction = null)
        {
            Project = cscProject;
            Class = cscClass;
            Locator = cscLocator;
            Viewer = viewer;
            ModifiedAction = modifiedAction;
            _showHelpAction = showHelpAction;
            Tabs = new ObservableCollection<AbstractLocatorTabViewModel> { new TestTabViewModel(this) };
            _selectedTab = Tabs[0];
        }

        public CscProject Project { get; }

        public CscClass Class { get; }

        public CscLocatorDef Locator { get; }

        public IDocumentViewer Viewer { get; }

        /// <summary>
        /// Tells the dialog's host that the locator has changed.
        /// </summary>
        public Action ModifiedAction { get; }

        /// <summary>
        /// The document that the locator is tested on; none until the host shows one.
        /// </summary>
        public CscXDocument XDocument
        {
            get => _xDocument;
            set
            {
                _xDocument = value;
                OnPropertyChanged(nameof(XDocument));
            }
        }

        public ObservableCollection<AbstractLocatorTabViewModel> Tabs { get; }

        public AbstractLocatorTabViewModel SelectedTab
        {
            get => _selectedTab;
            set
            {
                _selectedTab = value;
                OnPropertyChanged(nameof(SelectedTab));
                OnPropertyChanged(nameof(HelpId));
            }
        }

        /// <summary>
        /// The help topic for the dialog as it is shown.
        /// </summary>
        public abstract int HelpId { get; }

        public void ShowHelp()
        {
            _showHelpAction?.Invoke(HelpId);
        }

        /// <summary>
        /// Runs the locator on the document.
        /// </summary>
        public abstract void Locate();

        /// <summary>
        /// The result columns: the value and its confidence.
        /// </summary>
        public virtual ObservableCollection<ColumnDescriptor> GetColumns()
        {
            return new ObservableCollection<ColumnDescriptor>
            {
                new ColumnDescriptor { DisplayName = LocatorCore_lng.ValueColumn, PropertyName = nameof(ResultItem.Text) },
                new ColumnDescriptor { DisplayName = LocatorCore_lng.ConfidenceColumn, PropertyName = nameof(ResultItem.Confidence), Format = "P" },
            };
        }

        /// <summary>
        /// The alternatives of the locator's field in the document, one row each.
        /// </summary>
        public virtual IEnumerable<ResultItem> GetResults()
        {
            var locatorField = GetLocatorField();
            if (locatorField == null)
            {
                yield break;
            }

            for (var index = 0; index < locatorField.Alternatives.Count; index++)
            {
                var alternative = locatorField.Alternatives.get_ItemByIndex(index);
                yield return new ResultItem
                {
                    Text = alternative.Text,
                    Confidence = alternative.Confidence,
                    PageIndex = alternative.PageIndex,
                    LocatorIndex = locatorField.Index,
                    AlternativeIndex = index,
                };
            }
        }

        /// <summary>
        /// The field that the locator filled in the document, or null where there is none.
        /// </summary>
        protected CscXDocField GetLocatorField()
        {
            if (XDocument == null || !XDocument.Locators.get_Exists(Locator.Name))
            {
                return null;
            }

            return XDocument.Locators.get_ItemByName(Locator.Name);
        }
    }
}
