// Stand-in for DevExpress.XtraTreeList.Columns.TreeListColumn: a column of a tree list, its caption
// and the in-place editor of its cells.
using System.ComponentModel;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn : Component
    {
        public TreeListColumn()
        {
            OptionsColumn = new TreeListOptionsColumn();
            Visible = true;
            Width = 150;
        }

        public string Caption { get; set; }

        public string FieldName { get; set; }

        public string Name { get; set; }

        public RepositoryItem ColumnEdit { get; set; }

        public TreeListOptionsColumn OptionsColumn { get; private set; }

        public bool Visible { get; set; }

        public int VisibleIndex { get; set; }

        public int Width { get; set; }

        /// <summary>The position of the column in its tree list.</summary>
        public int AbsoluteIndex { get; internal set; }
    }
}
