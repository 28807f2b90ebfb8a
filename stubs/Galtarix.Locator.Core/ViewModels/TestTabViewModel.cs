// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the test
// tab that every locator dialog has.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Galtarix.Transformation.UI.Core;

namespace Galtarix.Locator.Core.ViewModels
{
    /// <summary>
    /// Runs the locator on the dialog's document and lists what it found, in the dialog's columns.
    /// </summary>
    public class TestTabViewModel : AbstractLocatorTabViewModel
    {
        private readonly AbstractLocatorDialogViewModel _dialog;
        private ObservableCollection<ColumnDescriptor> _columns;
        private IList<ResultItem> _results = new List<ResultItem>();

        public TestTabViewModel(AbstractLocatorDialogViewModel dialog) : base(null)
        {
            _dialog = dialog;
        }

        public override string Name => "Test";

        public override string DisplayName => LocatorCore_lng.TestTab;

        /// <summary>
        /// The help topic of the locators' test tab.
        /// </summary>
        public override int TopicId => 1002;

        public ObservableCollection<ColumnDescriptor> Columns
        {
            get => _columns;
            private set => SetValue(ref _columns, value);
        }

        public IList<ResultItem> Results
        {
            get => _results;
            private set => SetValue(ref _results, value);
        }

        public void Test()
        {
            _dialog.Locate();
            Columns = _dialog.GetColumns();
            Results = _dialog.GetResults().ToList();
        }
    }
}
