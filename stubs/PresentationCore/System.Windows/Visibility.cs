// Stand-in for WPF's System.Windows.Visibility (PresentationCore), for running only.
namespace System.Windows
{
    public enum Visibility
    {
        Visible = 0,
        Hidden = 1,
        Collapsed = 2
    }
}
