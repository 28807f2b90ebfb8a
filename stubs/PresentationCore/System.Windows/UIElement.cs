// Stand-in for WPF's System.Windows.UIElement (PresentationCore), for running only: the type that the zone locator's
// anchor list keeps a reference to (the host's viewer pane) and whether it is shown.
namespace System.Windows
{
    public class UIElement
    {
        public Visibility Visibility { get; set; }
    }
}
