// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroupSettings: the look and behaviour of groups;
// kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroupSettings
    {
        public DefaultableBoolean HotTracking { get; set; }

        public DefaultableBoolean NavigationAllowHide { get; set; }

        public DefaultableBoolean ShowExpansionIndicator { get; set; }

        public ShowInkButton ShowInkButton { get; set; }

        public GroupStyle Style { get; set; }

        public ExplorerBarAppearances AppearancesLarge { get; } = new ExplorerBarAppearances();

        public ExplorerBarAppearances AppearancesSmall { get; } = new ExplorerBarAppearances();

        /// <summary>Kept as set: this bar does not drag.</summary>
        public DefaultableBoolean AllowDrag { get; set; }

        public DefaultableBoolean AllowItemDrop { get; set; }
    }
}
