// Stand-in for DevExpress.XtraTreeList.VirtualTreeGetCellValueInfo: the data item and column whose cell value the handler gives in CellData.
using System;

namespace DevExpress.XtraTreeList
{
    public class VirtualTreeGetCellValueInfo : EventArgs
    {
        public VirtualTreeGetCellValueInfo(object node, Columns.TreeListColumn column)
        {
            Node = node;
            Column = column;
        }

        public object Node { get; private set; }

        public Columns.TreeListColumn Column { get; private set; }

        public object CellData { get; set; }
    }
}
