// Stand-in for DevExpress.XtraTreeList.TreeListHitInfo: the part and node under a point.
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class TreeListHitInfo
    {
        internal TreeListHitInfo(HitInfoType hitInfoType, TreeListNode node)
        {
            HitInfoType = hitInfoType;
            Node = node;
        }

        public HitInfoType HitInfoType { get; private set; }

        public TreeListNode Node { get; private set; }
    }
}
