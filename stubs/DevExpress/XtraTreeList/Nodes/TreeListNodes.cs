// Stand-in for DevExpress.XtraTreeList.Nodes.TreeListNodes: the child nodes of a node or the top
// nodes of a tree list.
using System.Collections.Generic;

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNodes : List<TreeListNode>
    {
        public TreeListNode FirstNode
        {
            get { return Count > 0 ? this[0] : null; }
        }
    }
}
