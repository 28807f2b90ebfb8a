// Stand-in for Infragistics.Win.UltraWinExplorerBar.Resources: the explorer bar library's own shared
// ResourceCustomizer, separate from the toolbar library's.
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public static class Resources
    {
        public static ResourceCustomizer Customizer { get; } = new ResourceCustomizer();
    }
}
