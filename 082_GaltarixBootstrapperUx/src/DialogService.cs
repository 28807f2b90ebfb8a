/*
 * Puts MessageBox.Show behind IDialogService so callers show a message box through the interface
 * and get back the user's button choice.
 */
using System.Windows;
using Galtarix.Bootstrapper.Ux.Interfaces;

namespace Galtarix.Bootstrapper.Ux
{
    public class DialogService : IDialogService
    {
        public MessageBoxResult ShowMessageBox(string text, string caption, MessageBoxButton button, MessageBoxImage image)
        {
            return MessageBox.Show(text, caption, button, image);
        }
    }
}
