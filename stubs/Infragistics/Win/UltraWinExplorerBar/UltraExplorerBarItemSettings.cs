// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItemSettings: the look of a group's items; kept
// as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarItemSettings
    {
        public DefaultableBoolean UseDefaultImage { get; set; }

        public ExplorerBarAppearances AppearancesLarge { get; } = new ExplorerBarAppearances();

        public ExplorerBarAppearances AppearancesSmall { get; } = new ExplorerBarAppearances();

        /// <summary>A separator item is drawn as a line, not as a link.</summary>
        public ItemStyle Style { get; set; }

        public ItemDragStyle AllowDragCopy { get; set; }

        public ItemDragStyle AllowDragMove { get; set; }

        public int Indent { get; set; }

        /// <summary>Kept as set.</summary>
        public DefaultableBoolean AllowEdit { get; set; }

        public DefaultableBoolean HotTracking { get; set; }

        /// <summary>A disabled item shows as text, not as a link.</summary>
        public DefaultableBoolean Enabled { get; set; }

        /// <summary>The editor of the item caption; this bar edits none.</summary>
        public EmbeddableEditorBase Editor()
        {
            return null;
        }
    }
}
