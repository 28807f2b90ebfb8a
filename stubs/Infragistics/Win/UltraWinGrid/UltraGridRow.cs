// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridRow: the row of one list item (ListObject),
// with a cell per column of the band, its place among the rows (Index, -1 once its item left the
// list), its activation (what the user may do with all its cells) and its selection.

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridRow
    {
        private Activation activation;
        private bool hidden;
        private static long selections;

        internal UltraGridRow(UltraGrid grid, object listObject)
        {
            Grid = grid;
            ListObject = listObject;
            Cells = new CellsCollection(this);
        }

        public object ListObject { get; }

        public int Index { get; internal set; } = -1;

        /// <summary>The row's place among the rows shown; -1 where it is hidden or the band's filters hide it.</summary>
        public int VisibleIndex
        {
            get { return Shown ? System.Linq.Enumerable.Count(Grid.Rows, r => r.Index < Index && r.Shown) : -1; }
        }

        private bool Shown
        {
            get { return !hidden && Grid.PassesFilters(this); }
        }

        public CellsCollection Cells { get; }

        public Activation Activation
        {
            get { return activation; }
            set { activation = value; Grid.OnRowChanged(this); }
        }

        public bool Selected
        {
            get { return IsSelected; }
            set { Grid.SelectRow(this, value); }
        }

        /// <summary>Any object the program keeps with the row.</summary>
        public object Tag { get; set; }

        /// <summary>Whether this is the grid's active row; setting it makes it so.</summary>
        public bool Activated
        {
            get { return Grid.ActiveRow == this; }
            set { if (value) Grid.ActivateRow(this); }
        }

        /// <summary>Makes this the grid's active row.</summary>
        public void Activate()
        {
            Grid.ActivateRow(this);
        }

        /// <summary>Removes the row's item from the bound list.</summary>
        public bool Delete()
        {
            return Grid.DeleteRow(this);
        }

        public bool Delete(bool displayPrompt)
        {
            return Grid.DeleteRow(this);
        }

        /// <summary>Writes the edited cell of the row to its item.</summary>
        public bool Update()
        {
            Grid.UpdateData();
            return true;
        }

        /// <summary>Raises InitializeRow for this row again and shows what its cells then hold.</summary>
        public void Refresh(RefreshRow action)
        {
            Grid.FireInitializeRow(this);
        }

        internal UltraGrid Grid { get; }

        /// <summary>Whether the row is selected; a row newly selected comes after the rows selected before it.</summary>
        internal bool IsSelected
        {
            get { return SelectedAt != 0; }
            set { if (value != IsSelected) SelectedAt = value ? ++selections : 0; }
        }

        /// <summary>When the row was selected, counted over all selections; 0 while it is not selected.</summary>
        internal long SelectedAt { get; private set; }

        internal UltraGridBand Band
        {
            get { return Grid.DisplayLayout.Bands[0]; }
        }
        /// <summary>Kept as set.</summary>
        public int Height { get; set; } = 20;

        /// <summary>The row's place in its rows.</summary>
        public int ListIndex => Index;

        /// <summary>A hidden row is not shown.</summary>
        public bool Hidden
        {
            get { return hidden; }
            set { hidden = value; Grid.RefreshView(); }
        }

        /// <summary>The row's look; kept as set.</summary>
        public Appearance Appearance { get; set; } = new Appearance();
    }
}
