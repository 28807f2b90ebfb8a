// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridBase: the base of the grid controls, with the grid's layout.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public abstract class UltraGridBase : Control
    {
        public abstract UltraGridLayout DisplayLayout { get; }
    }
}
