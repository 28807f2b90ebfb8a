// Stand-in for DevExpress.XtraTreeList.Columns.TreeListColumnCollection: the columns of a tree list,
// each knowing its index.
using System.Collections.Generic;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumnCollection : List<TreeListColumn>
    {
        public void AddRange(TreeListColumn[] columns)
        {
            foreach (TreeListColumn column in columns)
            {
                column.AbsoluteIndex = Count;
                Add(column);
            }
        }

        public TreeListColumn this[string fieldName]
        {
            get { return Find(c => c.FieldName == fieldName || c.Name == fieldName); }
        }
    }
}
