// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the starter
// that opens a locator's WPF dialog: its view with the dialog's view model behind it.
using System;
using System.Windows;
using Galtarix.Cascade.Project;
using Galtarix.Locator.Core.ViewModels;

namespace Galtarix.Locator.Core
{
    /// <summary>
    /// Starts the WPF dialog of one locator type: the view model is created for the locator definition as the
    /// dialog view models are constructed, and the view shows it.
    /// </summary>
    /// <typeparam name="TView">The dialog's view.</typeparam>
    /// <typeparam name="TViewModel">The dialog's view model.</typeparam>
    public abstract class AbstractLocatorDialogStarter<TView, TViewModel>
        where TView : FrameworkElement, new()
        where TViewModel : AbstractLocatorDialogViewModel
    {
        /// <summary>
        /// The name of the locator type whose dialog this is.
        /// </summary>
        public abstract string Name { get; }

        /// <summary>
        /// The view model of the dialog last started.
        /// </summary>
        public TViewModel ViewModel { get; private set; }

        public TView Start(CscProject cscProject, CscClass cscClass, CscLocatorDef cscLocator, IDocumentViewer viewer, Action<int> showHelpAction = null, Action modifiedAction = null)
        {
            ViewModel = (TViewModel)Activator.CreateInstance(typeof(TViewModel), cscProject, cscClass, cscLocator, viewer, showHelpAction, modifiedAction);
            return new TView { DataContext = ViewModel };
        }
    }
}
