// Stand-in for DevExpress.XtraTreeList.VirtualTreeGetChildNodesEventHandler.

namespace DevExpress.XtraTreeList
{
    public delegate void VirtualTreeGetChildNodesEventHandler(object sender, VirtualTreeGetChildNodesInfo e);
}
