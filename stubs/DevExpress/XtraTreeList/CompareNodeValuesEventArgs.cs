// Stand-in for DevExpress.XtraTreeList.CompareNodeValuesEventArgs: two nodes to order by their values; a handler that sets Result decides the order.
using System;

namespace DevExpress.XtraTreeList
{
    public class CompareNodeValuesEventArgs : EventArgs
    {
        public CompareNodeValuesEventArgs(Nodes.TreeListNode node1, Nodes.TreeListNode node2, object nodeValue1, object nodeValue2, Columns.TreeListColumn column)
        {
            Node1 = node1;
            Node2 = node2;
            NodeValue1 = nodeValue1;
            NodeValue2 = nodeValue2;
            Column = column;
        }

        public Nodes.TreeListNode Node1 { get; private set; }

        public Nodes.TreeListNode Node2 { get; private set; }

        public object NodeValue1 { get; private set; }

        public object NodeValue2 { get; private set; }

        public Columns.TreeListColumn Column { get; private set; }

        public int Result { get; set; }
    }
}
