// Stand-in for DevExpress.XtraTreeList.VirtualTreeSetCellValueInfo: the data item, column and value the user entered.
using System;

namespace DevExpress.XtraTreeList
{
    public class VirtualTreeSetCellValueInfo : EventArgs
    {
        public VirtualTreeSetCellValueInfo(object node, Columns.TreeListColumn column, object oldCellData, object newCellData)
        {
            Node = node;
            Column = column;
            OldCellData = oldCellData;
            NewCellData = newCellData;
        }

        public object Node { get; private set; }

        public Columns.TreeListColumn Column { get; private set; }

        public object OldCellData { get; private set; }

        public object NewCellData { get; private set; }
    }
}
