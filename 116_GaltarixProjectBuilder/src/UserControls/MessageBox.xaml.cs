/*
 * Turns a view model of type DontAskAgainMessageBoxViewModel into a message-box layout and records
 * the user's answer back into it. When the DataContext changes, the control hides the buttons that
 * do not belong to the requested button set, marks one visible button as the default and plays a
 * system sound for the icon type. Each button's click handler writes the result and the "don't ask
 * again" checkbox into the view model, calls its OnClosing, then sets DialogResult on the parent
 * Window and closes it.
 */
namespace Galtarix.ProjectBuilder.UserControls
{
  #region Using Directives

  using System.Media;
  using System.Windows;
  using System.Windows.Media.Animation;
  using Core.ViewModels.GeneralPurpose;
  using Forms = global::System.Windows.Forms;
  using System.Windows.Controls;
  using Galtarix.ProjectBuilder.Core.ViewModels;
  using Galtarix.ProjectBuilder.ExtensionMethods;

  #endregion

  public partial class MessageBox
  {
    /// <summary>
    /// The configuration runs when a view model is assigned rather than here, because the buttons
    /// and sound depend on the DataContext, which is set after construction.
    /// </summary>
    public MessageBox()
    {
      InitializeComponent();
      this.DataContextChanged += OnDataContextChanged;
    }

    private void OnDataContextChanged(object sender, DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs)
    {
      // A null DataContext or any other type leaves the layout untouched and plays no sound.
      if (!(DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = DataContext as DontAskAgainMessageBoxViewModel;
      // ReSharper disable once SwitchStatementMissingSomeCases
      switch (context.Buttons)
      {
        // Each case collapses the buttons outside its set and sets IsDefault on one button so
        // Enter triggers it. DefaultButton counts from the left of the set: YesNoCancel with
        // Button3 makes Cancel the default. A value with no matching case, such as Button3 for
        // YesNo, leaves no default. Visibility is only ever set to Collapsed here, so a button
        // hidden under one view model stays hidden if another view model is assigned later.
        case Forms.MessageBoxButtons.YesNo:
          Ok.Visibility = Abort.Visibility = Retry.Visibility = Cancel.Visibility = Ignore.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              Yes.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button2:
              No.IsDefault = true;
              break;
          }
          break;

        case Forms.MessageBoxButtons.YesNoCancel:
          Ok.Visibility = Abort.Visibility = Retry.Visibility = Ignore.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              this.Yes.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button2:
              this.No.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button3:
              this.Cancel.IsDefault = true;
              break;
          }
          break;

        case Forms.MessageBoxButtons.AbortRetryIgnore:
          Ok.Visibility = Yes.Visibility = No.Visibility = Cancel.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              this.Abort.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button2:
              this.Retry.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button3:
              this.Ignore.IsDefault = true;
              break;
          }
          break;

        case Forms.MessageBoxButtons.RetryCancel:
          Ok.Visibility = Yes.Visibility = No.Visibility = Abort.Visibility = Ignore.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              this.Retry.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button2:
              this.Cancel.IsDefault = true;
              break;
          }
          break;

        case Forms.MessageBoxButtons.OKCancel:
          Yes.Visibility = No.Visibility = Abort.Visibility = Retry.Visibility = Ignore.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              this.Ok.IsDefault = true;
              break;
            case Forms.MessageBoxDefaultButton.Button2:
              this.Cancel.IsDefault = true;
              break;
          }
          break;

        case Forms.MessageBoxButtons.OK:
          Yes.Visibility = No.Visibility = Abort.Visibility = Retry.Visibility = Cancel.Visibility = Ignore.Visibility = Visibility.Collapsed;
          switch (context.DefaultButton)
          {
            case Forms.MessageBoxDefaultButton.Button1:
              this.Ok.IsDefault = true;
              break;
          }
          break;
      }

      // Stop and Error share Hand's value, Warning shares Exclamation's and Information shares
      // Asterisk's, so those names reach the same cases. None and any other value fall through to
      // Beep. The sound plays on every qualifying DataContext change, not only once.
      switch (context.IconType)
      {
        case Forms.MessageBoxIcon.Hand:// MessageBoxIcon.Hand == MessageBoxIcon.Stop
          SystemSounds.Hand.Play();
          break;

        case Forms.MessageBoxIcon.Exclamation://   MessageBoxIcon.Warning == MessageBoxIcon.Exclamation
          SystemSounds.Exclamation.Play();
          break;

        case Forms.MessageBoxIcon.Question:
          SystemSounds.Question.Play();
          break;

        case Forms.MessageBoxIcon.Asterisk:// MessageBoxIcon.Information == MessageBoxIcon.Asterisk
          SystemSounds.Asterisk.Play();
          break;

        default:
          SystemSounds.Beep.Play();
          break;
      }
    }

    #region User Event

    /// <summary>
    /// All click handlers follow the same order. Result and DontAskAgain are written before
    /// OnClosing so the view model sees them. DialogResult is set to true before Close because
    /// MessageboxWindow.OnClosing cancels any close while DialogResult is not true. With that host,
    /// reversing the two calls would leave the window open.
    /// </summary>
    private void Cancel_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      context.Result = MessageBoxResult.Cancel;
      // IsChecked is a nullable bool. Comparing it with true turns both an unchecked and an
      // indeterminate checkbox into false.
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      // The parent Window is looked up again for each of the two calls rather than once.
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void Ignore_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      // WPF's MessageBoxResult has no Abort, Retry or Ignore member, so this handler stores None.
      // The DontAskAgain flag and the closing sequence still run as in Cancel_Click.
      context.Result = MessageBoxResult.None;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void Retry_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      // Stores None for the same reason as Ignore_Click, so the stored Result does not distinguish
      // Retry from Ignore or Abort.
      context.Result = MessageBoxResult.None;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void Abort_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      // Abort also stores None, matching Retry_Click and Ignore_Click.
      context.Result = MessageBoxResult.None;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void No_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      // Records No and then follows the same closing sequence as Cancel_Click.
      context.Result = MessageBoxResult.No;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void Yes_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      context.Result = MessageBoxResult.Yes;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    private void Ok_Click(object sender, RoutedEventArgs e)
    {
      if (!(this.DataContext is DontAskAgainMessageBoxViewModel))
      {
        return;
      }

      var context = this.DataContext as DontAskAgainMessageBoxViewModel;
      // Records OK and then follows the same closing sequence. This is the only button left
      // visible for the OK set.
      context.Result = MessageBoxResult.OK;
      context.DontAskAgain = dontAsk.IsChecked == true;
      context.OnClosing();
      this.TryFindParent<Window>().DialogResult = true;
      this.TryFindParent<Window>().Close();
    }

    #endregion
  }
}
