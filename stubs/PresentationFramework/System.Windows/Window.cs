// Stand-in for WPF's System.Windows.Window (PresentationFramework), for running only: the owner that a dialog
// service's members name.
namespace System.Windows
{
    public class Window
    {
    }
}
