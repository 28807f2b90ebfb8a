namespace Galtarix.Locator.ZoneWizard
{
  using System.Windows;
  using System.Windows.Controls;

  using Galtarix.Locator.ZoneWizard.Interfaces;

  /// <summary>
  /// Provides a binding for setting the <code>DialogResult</code> within the dialog's viewmodel.
  /// </summary>
  public static class DialogCloser
  {
    #region Properties

    /// <summary>
    /// Binding this attached property to a viewmodel flag lets the viewmodel close the hosting
    /// window by setting the flag to true.
    /// </summary>
    public static readonly DependencyProperty DialogResultProperty =
      DependencyProperty.RegisterAttached(
        "DialogResult",
        typeof(bool?),
        typeof(DialogCloser),
        new PropertyMetadata(DialogResultChanged));

    #endregion

    #region The class's methods

    /// <summary>
    /// Sets the <code>DialogResult</code> of the window.
    /// </summary>
    /// <param name="target">The <code>DependencyObject</code>.</param>
    /// <param name="value">The value to set.</param>
    public static void SetDialogResult(Window target, bool? value)
    {
      target.SetValue(DialogResultProperty, value);
    }

    /// <summary>
    /// Indicates whether the <code>DialogResult</code> has been changed.
    /// </summary>
    /// <param name="d">The <code>DependencyObject</code>.</param>
    /// <param name="e">The <code>DependencyPropertyChangedEventArgs.</code>.</param>
    private static void DialogResultChanged(
      DependencyObject d,
      DependencyPropertyChangedEventArgs e)
    {
      // Only a change to true acts; false serves to rearm the property.
      if ((e.NewValue as bool?) != true)
      {
        return;
      }

      Window view = Window.GetWindow(d);

      if (view != null)
      {
        // Only a visible window is closed; a hidden or not yet shown window is left open.
        if (view.Visibility == Visibility.Visible)
        {
          view.Close();

          // Set back to false to ensure that this works even if the dialog is shown a second time
          if (d is UserControl)
          {
            var control = (d as UserControl);
            // The DataContext must implement IClosableControl, or this cast throws. Resetting the
            // flag makes the next true a real change, since the callback fires only on changes.
            var modelView = ((IClosableControl)control.DataContext);
            modelView.IsReadyToClose = false;
          }
        }
      }
    }
    #endregion
  }
}
