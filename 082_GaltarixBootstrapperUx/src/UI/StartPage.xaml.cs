/*
 * Code-behind for the start page; both handlers return keyboard focus to the license agreement
 * checkbox, including after each change of its checked state.
 */
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.Bootstrapper.Ux.UI
{
    /// <summary>
    /// Interaction logic for StartPage.xaml
    /// </summary>
    public partial class StartPage
    {
        public StartPage()
        {
            InitializeComponent();
        }

        private void SetFocus(object sender, RoutedEventArgs e)
        {
            LicenseAgreementCheckbox.Focus();
        }

        private void OnCheckedChanged(object sender, RoutedEventArgs e)
        {
            LicenseAgreementCheckbox.Focus();
        }
    }
}
