// Stand-in for WPF's message box types (PresentationFramework), for running only: those that the dialog services'
// members name, with the values that callers pass.
namespace System.Windows
{
    public enum MessageBoxButton
    {
        OK = 0
    }

    public enum MessageBoxImage
    {
        None = 0,
        Information = 64
    }

    public enum MessageBoxResult
    {
        None = 0
    }
}
