/*
 * Code-behind for the wizard's main user control. On load and after the accept button is clicked,
 * it moves keyboard focus to the next element. When the OMR or text margin value changes, it
 * applies that margin again on the view model's current page. The margin handlers do nothing while
 * DataContext is not a ZoneWizardViewModel.
 */
using System.Windows;
using System.Windows.Controls;
using Galtarix.Locator.ZoneWizard.DataSource;

namespace Galtarix.Locator.ZoneWizard.UserControls
{
    
    public partial class ZoneWizardView : UserControl
    {
        public ZoneWizardView()
        {
            InitializeComponent();
            // Focus is moved in Loaded, once the control's child elements are in the visual tree
            // and can receive focus.
            Loaded += (sender, e) =>
            {
                MoveFocusToNext();
            };
        }

        private void OmrZoneMargin_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            var zoneWizardViewModel = DataContext as ZoneWizardViewModel;
            if (zoneWizardViewModel != null)
            {
                // The view model's current page index is passed, so only zones on the displayed
                // page are affected.
                zoneWizardViewModel.ApplyOmrZoneMargin.Execute(zoneWizardViewModel.PageIndex);
            }
        }

        private void TextZoneMargin_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            var zoneWizardViewModel = DataContext as ZoneWizardViewModel;
            if (zoneWizardViewModel != null)
            {
                zoneWizardViewModel.ApplyTextZoneMargin.Execute(zoneWizardViewModel.PageIndex);
            }
        }

        private void OnAcceptZoneButtonClick(object sender, RoutedEventArgs e)
        {
            MoveFocusToNext();
        }

        private void MoveFocusToNext()
        {
            // A Next traversal request moves focus to the next focusable element in tab order,
            // starting from this control.
            MoveFocus(new System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Next));
        }
    }
}
