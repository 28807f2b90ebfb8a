// Stand-in for DevExpress.XtraTreeList.NodeEventArgs: the node an event is about.
using System;

namespace DevExpress.XtraTreeList
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(Nodes.TreeListNode node)
        {
            Node = node;
        }

        public Nodes.TreeListNode Node { get; private set; }
    }
}
