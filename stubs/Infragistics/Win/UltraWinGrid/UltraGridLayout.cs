// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridLayout: how a grid shows its data: its bands
// (with their columns), the defaults of all bands (Override), the grid's appearance and sizing.
// BandsSerializer is where the designer puts the bands it laid out.

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridLayout
    {
        private Appearance appearance = new Appearance();
        private AutoFitStyle autoFitStyle;

        internal UltraGridLayout(UltraGrid grid)
        {
            Grid = grid;
            Bands = new BandsCollection(this);
            Override = new UltraGridOverride(this);
            ColScrollRegions = new ColScrollRegionsCollection();
        }

        internal UltraGrid Grid { get; }

        public UIElementBorderStyle BorderStyle { get; set; }

        public Appearance Appearance
        {
            get { return appearance; }
            set { appearance = value ?? new Appearance(); Grid.RefreshView(); }
        }

        public AutoFitStyle AutoFitStyle
        {
            get { return autoFitStyle; }
            set { autoFitStyle = value; Grid.RefreshView(); }
        }

        public BandsCollection Bands { get; }

        public BandsCollection BandsSerializer
        {
            get { return Bands; }
        }

        public ColScrollRegionsCollection ColScrollRegions { get; }

        public GroupByBox GroupByBox { get; } = new GroupByBox();

        /// <summary>Kept as set; the grid shows no caption.</summary>
        public DefaultableBoolean CaptionVisible { get; set; }

        public int MaxColScrollRegions { get; set; }

        public int MaxRowScrollRegions { get; set; }

        /// <summary>How the grid shows the room below its last row; kept as set.</summary>
        public EmptyRowSettings EmptyRowSettings { get; } = new EmptyRowSettings();

        public UltraGridOverride Override { get; }

        public ScrollBounds ScrollBounds { get; set; }

        public ScrollStyle ScrollStyle { get; set; }

        public ViewStyle ViewStyle { get; set; }

        /// <summary>The grid's drawn element: a hit test gives the part at a point, with the row and cell there.</summary>
        public UltraGridUIElement UIElement => new UltraGridUIElement(Grid);

        /// <summary>Kept as set.</summary>
        public bool UseFixedHeaders { get; set; }

        public Scrollbars Scrollbars { get; set; }
    }
}
