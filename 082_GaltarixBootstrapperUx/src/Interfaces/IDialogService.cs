/*
 * Wraps a WPF message box and returns the button the user chose.
 */
namespace Galtarix.Bootstrapper.Ux.Interfaces
{
	using System.Windows;

	public interface IDialogService
	{
		MessageBoxResult ShowMessageBox(string text, string caption, MessageBoxButton button, MessageBoxImage image);
	}
}
