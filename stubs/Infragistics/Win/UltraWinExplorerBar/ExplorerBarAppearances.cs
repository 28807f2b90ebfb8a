// Stand-in for the appearance sets of Infragistics.Win.UltraWinExplorerBar groups and items; kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class ExplorerBarAppearances
    {
        public Appearance Appearance { get; set; }

        public Appearance ActiveAppearance { get; set; }

        public Appearance HeaderAppearance { get; set; }

        public Appearance NavigationOverflowButtonAppearance { get; set; }
    }
}
