// Stand-in for DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs: the node and column about to be drawn, whose look the handler may change.
using System;

namespace DevExpress.XtraTreeList
{
    public class GetCustomNodeCellStyleEventArgs : EventArgs
    {
        public GetCustomNodeCellStyleEventArgs(Nodes.TreeListNode node, Columns.TreeListColumn column)
        {
            Node = node;
            Column = column;
            Appearance = new Utils.AppearanceObject();
        }

        public Nodes.TreeListNode Node { get; private set; }

        public Columns.TreeListColumn Column { get; private set; }

        public Utils.AppearanceObject Appearance { get; private set; }
    }
}
