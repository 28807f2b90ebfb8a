// Stand-in for Infragistics.Win.UltraWinToolbars.Resources: holds the toolbar library's one shared
// ResourceCustomizer, through which the program replaces the texts of the toolbar customize dialogs.
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinToolbars
{
    public static class Resources
    {
        public static ResourceCustomizer Customizer { get; } = new ResourceCustomizer();
    }
}
