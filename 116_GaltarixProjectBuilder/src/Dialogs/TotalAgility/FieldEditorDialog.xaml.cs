/*
 * Code-behind for a field editor window derived from WindowBase. The constructor only builds the
 * layout defined in the accompanying markup and adds no logic of its own.
 */
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;
using Galtarix.ProjectBuilder.Dialogs.Base;
using Galtarix.Shared.WPF.ImageView;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    /// Interaction logic for FieldEditorDialog.xaml
    /// </summary>
    public partial class FieldEditorDialog : WindowBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public FieldEditorDialog()
        {
            InitializeComponent();
        }
    }
}
