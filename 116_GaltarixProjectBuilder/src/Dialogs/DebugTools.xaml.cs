/*
 * A debug dialog that can show the configured SDK services location and the current project's
 * folder, lets the user copy either value or open the folder, and flips two switches: the product
 * backend flag and the application view mode. Each switch keeps its state in a field between
 * clicks; a click flips the field, then broadcasts the new value through the default messenger.
 * ShowConnection finds the project builder view model by scanning the objects ViewModelBase
 * reports for an exact type match.
 */
using System;
using System.Configuration;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Galtarix.Shared.WPF.Classes;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ViewModels.Base;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;

namespace Galtarix.ProjectBuilder.Dialogs
{
  /// <summary>
  /// Interaction logic for DebugTools.xaml
  /// </summary>
  public partial class DebugTools
  {
    /// <summary>
    /// Starts true, so the first ButtonMode click sets IsKtmProjectBuilder to false and sends the
    /// message with (false, true).
    /// </summary>
    private bool _toggleProductBackend = true;
    /// <summary>
    /// Starts true, so the first click sends ReviewMode and the second sends NonReviewMode.
    /// </summary>
    private bool _toggleApplicationViewMode = true;

    public DebugTools()
    {
      InitializeComponent();

    }

    private void Window_Activated(object sender, EventArgs e)
    {
    }

    /// <summary>
    /// Returns before the panel is made visible when no builder view model is found or it is in Ktm
    /// mode, so the panel then keeps its XAML visibility. The placeholders stay in place when a
    /// lookup yields nothing.
    /// </summary>
    private void ShowConnection()
    {
      var connection = "not set";
      var project = "not available";

      var projService =  ServiceLocator.GetService<IProjectViewModel>();
      var builder = GetProjectBuilderViewModel();

      if (builder == null || builder.IsKtmProjectBuilder) return;

      // The location shown is the directory that holds the project file, and it is read only when
      // both Project and ProjectInfo are present.
      if (projService.Project != null && projService.Project.ProjectInfo != null)
      {
        project = projService.Project.ProjectInfo.FileInfo.DirectoryName;
      }

      try
      {
        connection = ConfigurationManager.AppSettings["SdkServicesLocation"];
      }
      catch (ConfigurationErrorsException)
      {
        // do not show any connection
      }

      BarracudaData.Visibility = Visibility.Visible;
      ConnectionString.Text = connection;
      ProjectLocation.Text = project;
    }

    /// <summary>
    /// Compares runtime types with ==, so only an object of exactly ProjectBuilderViewModel matches
    /// and a subclass would not; returns the first match, or null when none exists.
    /// </summary>
    private static ProjectBuilderViewModel GetProjectBuilderViewModel()
    {
      var wantedType = typeof (ProjectBuilderViewModel);
      var objs = ViewModelBase.GetObjects();
      foreach (var o in objs)
      {
        var t = o.GetType();
        if (t == wantedType)
        {
          return o as ProjectBuilderViewModel;
        }
      }
      return null;
    }

    private void btnGC_Click(object sender, RoutedEventArgs e)
    {

    }

    private void Button_Click(object sender, RoutedEventArgs e)
    {
    }

    private void lstViewModels_SelectionChanged(object sender, SelectionChangedEventArgs e)
    {
    }

    private void CopyConnection_Click(object sender, RoutedEventArgs e)
    {
      // Copies whatever the text block holds, which may be the placeholder text.
      Clipboard.SetText(ConnectionString.Text);
    }

    private void CopyProjectLocation_Click(object sender, RoutedEventArgs e)
    {
      Clipboard.SetText(ProjectLocation.Text);
    }

    private void ProjectLocation_OnMouseDoubleClick(object sender, MouseButtonEventArgs e)
    {
      try
      {
        // Starting a folder path opens it in the shell; any failure, such as the placeholder text
        // not being a path, is ignored.
        System.Diagnostics.Process.Start(ProjectLocation.Text);
      }
      catch (Exception)
      {
        // Swallow
      }
    }

    private void ButtonMode_Click(object sender, RoutedEventArgs e)
    {
      // The field is flipped before use, so the view model and the message both get the new value.
      _toggleProductBackend = !_toggleProductBackend;
      var projectBuilderViewModel = ServiceLocator.GetService<IProjectBuilderViewModel>();

      projectBuilderViewModel.IsKtmProjectBuilder = _toggleProductBackend;

      // The message carries the new value and its opposite.
      Core.ViewModels.Base.Messaging.Messenger.Default.Send(new NotifyProductBackendChangedMessage(
                                                              _toggleProductBackend,
                                                              !_toggleProductBackend));
    }

    private void Button_Click_1(object sender, RoutedEventArgs e)
    {
      // After the flip, true maps to NonReviewMode and false to ReviewMode.
      _toggleApplicationViewMode = !_toggleApplicationViewMode;

      Core.ViewModels.Base.Messaging.Messenger.Default.Send(
        new ApplicationViewModeChangedMessage(
              _toggleApplicationViewMode
                ? ApplicationViewMode.NonReviewMode
                : ApplicationViewMode.ReviewMode));
    }
  }
}
