// Stand-in for DevExpress.XtraTreeList.VirtualTreeGetCellValueEventHandler.

namespace DevExpress.XtraTreeList
{
    public delegate void VirtualTreeGetCellValueEventHandler(object sender, VirtualTreeGetCellValueInfo e);
}
