// Stand-in for DevExpress.XtraTreeList.VirtualTreeGetChildNodesInfo: the data item whose children the handler gives in Children.
using System;

namespace DevExpress.XtraTreeList
{
    public class VirtualTreeGetChildNodesInfo : EventArgs
    {
        public VirtualTreeGetChildNodesInfo(object node)
        {
            Node = node;
        }

        public object Node { get; private set; }

        public System.Collections.IList Children { get; set; }
    }
}
