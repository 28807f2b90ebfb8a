// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridOverride: the settings that all bands of a grid
// share: what the user may change, how rows and cells are selected and the appearances of parts.
// AllowUpdate False makes every cell read-only; RowSelectors False hides the row headers.

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridOverride
    {
        private readonly UltraGridLayout layout;
        private DefaultableBoolean allowUpdate;
        private DefaultableBoolean rowSelectors;
        private Appearance selectedRowAppearance = new Appearance();

        /// <summary>
        /// The layout is null for a band's own override, so its setters refresh no grid, unlike
        /// Infragistics, where settings on a band's override take effect for that band.
        /// </summary>
        internal UltraGridOverride(UltraGridLayout layout)
        {
            this.layout = layout;
        }

        public DefaultableBoolean AllowUpdate
        {
            get { return allowUpdate; }
            set { allowUpdate = value; layout?.Grid.RefreshView(); }
        }

        public DefaultableBoolean RowSelectors
        {
            get { return rowSelectors; }
            set { rowSelectors = value; layout?.Grid.RefreshView(); }
        }

        public Appearance SelectedRowAppearance
        {
            get { return selectedRowAppearance; }
            set { selectedRowAppearance = value ?? new Appearance(); layout?.Grid.RefreshView(); }
        }

        public DefaultableBoolean AllowDelete { get; set; }

        public Appearance SelectedCellAppearance { get; set; } = new Appearance();

        public DefaultableBoolean WrapHeaderText { get; set; }

        public DefaultableBoolean AllowRowFiltering { get; set; }

        public DefaultableBoolean AllowGroupBy { get; set; }

        public AllowColMoving AllowColMoving { get; set; }

        public AllowColSwapping AllowColSwapping { get; set; }

        public AllowGroupMoving AllowGroupMoving { get; set; }

        public AllowGroupSwapping AllowGroupSwapping { get; set; }

        public Appearance CardAreaAppearance { get; set; } = new Appearance();

        public Appearance HeaderAppearance { get; set; } = new Appearance();

        public HeaderClickAction HeaderClickAction { get; set; }

        public Appearance RowSelectorAppearance { get; set; } = new Appearance();

        public SelectType SelectTypeCell { get; set; }

        public SelectType SelectTypeCol { get; set; }

        /// <summary>Extended (and Default) let the user select several rows, with Ctrl+click and Shift+click.</summary>
        public SelectType SelectTypeRow
        {
            get { return selectTypeRow; }
            set { selectTypeRow = value; if (layout != null) layout.Grid.MultiSelectRows = value == SelectType.Extended || value == SelectType.Default; }
        }

        private SelectType selectTypeRow;

        public UIElementBorderStyle BorderStyleCell { get; set; }

        public UIElementBorderStyle BorderStyleRow { get; set; }

        public CellClickAction CellClickAction { get; set; }

        public RowSizing RowSizing { get; set; }

        public AllowAddNew AllowAddNew { get; set; }

        /// <summary>Kept as set: the active cell's look, the header style and the rows' heights.</summary>
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();

        public HeaderStyle HeaderStyle { get; set; }

        public int DefaultRowHeight { get; set; }

        public int MinRowHeight { get; set; }

        public string FilterRowPrompt { get; set; }

        public string GroupByRowDescriptionMask { get; set; }

        public string NullText { get; set; }

        public string TemplateAddRowPrompt { get; set; }

        public FixedRowIndicator FixedRowIndicator { get; set; }

        public RowSelectorNumberStyle RowSelectorNumberStyle { get; set; }

        public AllowColSizing AllowColSizing { get; set; }

        public int RowSelectorWidth { get; set; }

        /// <summary>Kept as set.</summary>
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();

        public RowSizingArea RowSizingArea { get; set; }

        /// <summary>Kept as set.</summary>
        public FixedHeaderIndicator FixedHeaderIndicator { get; set; }

        public TipStyle TipStyleCell { get; set; }

        public TipStyle TipStyleHeader { get; set; }

        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }

        public UIElementButtonStyle ButtonStyle { get; set; }

        public Appearance CellAppearance { get; set; } = new Appearance();

        public Appearance FixedHeaderAppearance { get; set; } = new Appearance();

        public Appearance FixedCellAppearance { get; set; } = new Appearance();

        public Appearance RowSelectorHeaderAppearance { get; set; } = new Appearance();
    }
}
