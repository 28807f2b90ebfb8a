// Stand-in for DevExpress.XtraTreeList.VirtualTreeSetCellValueEventHandler.

namespace DevExpress.XtraTreeList
{
    public delegate void VirtualTreeSetCellValueEventHandler(object sender, VirtualTreeSetCellValueInfo e);
}
