// Stand-in for DevExpress.XtraTreeList.HitInfoType: what lies under a point of a tree list.

namespace DevExpress.XtraTreeList
{
    public enum HitInfoType
    {
        None,
        Cell,
        Column,
        Empty
    }
}
