/*
 * A dialog contract built on IService that shows message boxes under a shared title and offers a
 * text input prompt.
 */
namespace Galtarix.Shared.WPF.Services
{
  using System.Windows;

  public interface IBaseDialogService : IService
  {
    string MessageBoxTitle { get; set; }

    MessageBoxResult ShowMessageBox(
      string text,
      MessageBoxButton buttons,
      MessageBoxImage image);

    string ShowInputBox(string text, string defaultValue, string caption);
  }
}
