// Stand-in for Infragistics.Win.UltraWinToolbars.AppearancesSmall: the appearance (image) of a tool at small size.

namespace Infragistics.Win.UltraWinToolbars
{
    public class AppearancesSmall
    {
        public Appearance Appearance { get; set; } = new Appearance();

        /// <summary>Kept as set: the appearance on a menu.</summary>
        public Appearance AppearanceOnMenu { get; set; } = new Appearance();

        public Appearance AppearanceOnToolbar { get; set; } = new Appearance();
    }
}
