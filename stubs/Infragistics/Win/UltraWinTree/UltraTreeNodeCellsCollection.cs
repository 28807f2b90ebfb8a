// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeCellsCollection: a node's cells, one for each
// column of the tree's column set, made on first use.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeCellsCollection
    {
        private readonly Dictionary<UltraTreeNodeColumn, UltraTreeNodeCell> cells = new Dictionary<UltraTreeNodeColumn, UltraTreeNodeCell>();
        private readonly UltraTreeNode node;

        internal UltraTreeNodeCellsCollection(UltraTreeNode node)
        {
            this.node = node;
        }

        /// <summary>The cell of the column at an index of the tree's column set.</summary>
        public UltraTreeNodeCell this[int index]
        {
            get
            {
                UltraTreeNodeColumn column = node.Tree.ColumnSet.Columns[index];
                UltraTreeNodeCell cell;
                if (!cells.TryGetValue(column, out cell))
                {
                    cell = new UltraTreeNodeCell(node, column);
                    cells[column] = cell;
                }
                return cell;
            }
        }
    }
}
