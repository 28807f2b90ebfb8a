/*
 * Provides an attached property that lets a bound view close its window by setting DialogResult to
 * true. On that change, a visible containing window is closed. When the target is a UserControl,
 * its root view model's IsReadyToClose flag is also cleared.
 */
using System.Windows;

namespace Galtarix.Bootstrapper.Ux
{
    public static class DialogCloser
    {
        public static readonly DependencyProperty DialogResultProperty =
            DependencyProperty.RegisterAttached(
                "DialogResult",
                typeof(bool?),
                typeof(DialogCloser),
                new PropertyMetadata(DialogResultChanged));

        public static void SetDialogResult(Window target, bool? value)
        {
            target.SetValue(DialogResultProperty, value);
        }

        private static void DialogResultChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Only a change to true closes anything; false is ignored.
            if (!(bool)e.NewValue) return;
            Window window = Window.GetWindow(d);
            if (window?.Visibility == Visibility.Visible)
            {
                window.Close();

                if (d is System.Windows.Controls.UserControl userControl)
                {
                    ((ViewModels.UxRootViewModel)userControl.DataContext).IsReadyToClose = false; // reset the property so that this window can be opened again
                }
            }
        }
    }
}
