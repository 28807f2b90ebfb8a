// Stand-in for Infragistics.Win.UltraWinToolbars.AppearancesLarge: the appearance (image) of a tool at large size.

namespace Infragistics.Win.UltraWinToolbars
{
    public class AppearancesLarge
    {
        public Appearance Appearance { get; set; } = new Appearance();

        /// <summary>Kept as set: the appearance on a menu.</summary>
        public Appearance AppearanceOnMenu { get; set; } = new Appearance();
    }
}
