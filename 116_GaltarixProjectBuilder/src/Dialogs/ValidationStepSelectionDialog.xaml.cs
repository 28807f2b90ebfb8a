/*
 * A modal dialog that lets the user pick a validation step from a combo box. A Start overload
 * fills the list, shows the dialog, and writes the chosen zero-based step index into the ref
 * argument only when the dialog ends with OK and an item is selected. OK and cancel are exposed as
 * lazily created commands, and Escape closes the dialog the same way cancel does.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.Cascade.Project;
using Galtarix.Shared.WPF;

namespace Galtarix.ProjectBuilder.Dialogs
{
  /// <summary>
  /// Interaction logic for ValidationStepSelectionDialog.xaml
  /// 
  /// Required STRTABLE entries:
  ///   ValStepSelectionLabel
  ///   StepText
  /// </summary>
  public partial class ValidationStepSelectionDialog
  {
    /// <summary>
    /// Each command is created on first read, and the same instance is reused afterwards.
    /// </summary>
    private ICommand _defaultCommand;
    private ICommand _cancelCommand;

    public ValidationStepSelectionDialog()
    {
      InitializeComponent();
    }

    /// <summary>
    /// Command for default button (OK)
    /// </summary>
    public ICommand DefaultCommand
    {
      get
      {
        return _defaultCommand ??
               (_defaultCommand =
                new BaseCommand("DefaultCommand", delegate { OK(); }));
      }
    }

    /// <summary>
    /// Command for cancel button (CANCEL)
    /// </summary>
    public ICommand CancelCommand
    {
      get
      {
        return _cancelCommand ??
               (_cancelCommand =
                new BaseCommand("DefaultCommand", delegate { Cancel(); }));
      }
    }

    private void Window_KeyDown(object sender, KeyEventArgs e)
    {
      // Escape ends the dialog with a false result.
      if ((e.Key == Key.Escape))
      {
        InternalCancel();
      }
    }

    /// <summary>
    /// Labels use one-based numbers and tags hold the zero-based index. With a count of 3 the tags
    /// are 0 to 2, so choosing the third item sets selectedStep to 2. On cancel, selectedStep keeps
    /// the caller's value.
    /// </summary>
    public bool? Start(int valStepsCount, ref int selectedStep)
    {
      MessageTextBlock.Text = ValidationStepSelectionDialog_lng.ValStepSelectionLabel;

      for (int i = 0; i < valStepsCount; i++)
      {
        ValidationStepComboBox.Items.Add(new ComboBoxItem
                                         {
                                           Content =
                                             String.Format(ValidationStepSelectionDialog_lng.StepText,
                                                           i + 1),
                                           Tag = i
                                         });
      }

      ValidationStepComboBox.SelectedIndex = 0;

      bool? result = ShowDialog();
      if (result == true)
      {
        var selectedItem = ValidationStepComboBox.SelectedItem as ComboBoxItem;
        if (selectedItem != null)
        {
          selectedStep = (int)selectedItem.Tag;
        }
      }

      return result;
    }

    /// <summary>
    /// Lists only steps whose validation form on the named class is initialized, so the tags can
    /// have gaps. If only forms 0 and 2 are initialized, the entries are numbered 1 and 3 with tags
    /// 0 and 2, and index 0 preselects the first entry shown.
    /// </summary>
    public bool? Start(int valStepsCount, ref int selectedStep, string displayMessage, CscProject cscProject, string className)
    {
      MessageTextBlock.Text = displayMessage;

      for (int i = 0; i < valStepsCount; i++)
      {
        CscValidationForm form = (CscValidationForm)cscProject.get_ClassByName(className).LocalValidationForm(i);
        if (form.Initialized)
        {
          ValidationStepComboBox.Items.Add(new ComboBoxItem
          {
            Content =
              String.Format(ValidationStepSelectionDialog_lng.StepText,
                      i + 1),
            Tag = i
          });
        }
      }

      ValidationStepComboBox.SelectedIndex = 0;

      var result = ShowDialog();
      if (result == true)
      {
        var selectedItem = ValidationStepComboBox.SelectedItem as ComboBoxItem;
        if (selectedItem != null)
        {
          selectedStep = (int)selectedItem.Tag;
        }
      }

      return result;
    }

    private void OK()
    {
      // Setting DialogResult on a modal window ends ShowDialog with that value, which Start then
      // checks.
      DialogResult = true;
      Close();
    }

    private void Cancel()
    {
      InternalCancel();
    }

    private void InternalCancel()
    {
      DialogResult = false;
      Close();
    }
  }
}
