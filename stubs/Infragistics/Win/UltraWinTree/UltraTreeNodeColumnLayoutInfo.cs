// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeColumnLayoutInfo: the sizes a column asks for; the
// cell width sets the grid column's width.
using System.Drawing;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeColumnLayoutInfo
    {
        public Size PreferredCellSize { get; set; }

        public Size PreferredLabelSize { get; set; }
    }
}
