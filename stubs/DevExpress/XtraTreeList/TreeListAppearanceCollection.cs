// Stand-in for DevExpress.XtraTreeList.TreeListAppearanceCollection: the appearances of a tree list's
// parts.
using DevExpress.Utils;

namespace DevExpress.XtraTreeList
{
    public class TreeListAppearanceCollection
    {
        public TreeListAppearanceCollection()
        {
            FocusedCell = new AppearanceObject();
            FocusedRow = new AppearanceObject();
        }

        public AppearanceObject FocusedCell { get; private set; }

        public AppearanceObject FocusedRow { get; private set; }
    }
}
