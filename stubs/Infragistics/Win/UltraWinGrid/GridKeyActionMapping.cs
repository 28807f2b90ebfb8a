// Stand-in for Infragistics.Win.UltraWinGrid.GridKeyActionMapping: a key that performs a grid action in the grid
// states given; kept as set (the DataGridView keeps its own keys).
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class GridKeyActionMapping
    {
        public GridKeyActionMapping(Keys keyCode, UltraGridAction actionCode, UltraGridState stateDisallowed, UltraGridState stateRequired, SpecialKeys specialKeysDisallowed, SpecialKeys specialKeysRequired)
        {
            KeyCode = keyCode;
            ActionCode = actionCode;
            StateDisallowed = stateDisallowed;
            StateRequired = stateRequired;
            SpecialKeysDisallowed = specialKeysDisallowed;
            SpecialKeysRequired = specialKeysRequired;
        }

        public Keys KeyCode { get; }
        public UltraGridAction ActionCode { get; }
        public UltraGridState StateDisallowed { get; }
        public UltraGridState StateRequired { get; }
        public SpecialKeys SpecialKeysDisallowed { get; }
        public SpecialKeys SpecialKeysRequired { get; }
    }

    /// <summary>The states of a grid that a key mapping asks for.</summary>
    [System.Flags]
    public enum UltraGridState
    {
        None = 0,
        InEdit = 1,
        Cell = 2,
        Row = 4
    }
}
