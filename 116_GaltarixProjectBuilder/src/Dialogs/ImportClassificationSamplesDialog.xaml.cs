/*
 * Shows the sample-import dialog modally, then reports its outcome from the bound view model
 * rather than from the window's own dialog result.
 */
using System.Windows;

using Galtarix.ProjectBuilder.Core.ViewModels.Dialogs;
using System.CodeDom.Compiler;
using System.Windows.Markup;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.Dialogs
{
    /// <summary>
    /// Interaction logic for ImportClassificationSamplesDialog.xaml
    /// </summary>
    public partial class ImportClassificationSamplesDialog
    {
        public ImportClassificationSamplesDialog()
        {
            InitializeComponent();
        }

        public bool? Start()
        {
            ShowDialog();
            // DataContext must be an ImportClassificationSamplesDialogViewModel or the cast
            // throws; comparing with true turns a null WindowCloseResult into false.
            return ((ImportClassificationSamplesDialogViewModel)DataContext).WindowCloseResult == true;
        }
    }
}
