// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeColumn: a column of a tree's column set, known by
// its Key: its header text, the type of its values, whether its cells may be edited and with what editor,
// and its appearance.
using System;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeColumn
    {
        private string text;

        internal UltraTreeNodeColumn(UltraTreeColumnSet columnSet, string key)
        {
            ColumnSet = columnSet;
            Key = key;
        }

        internal UltraTreeColumnSet ColumnSet { get; }

        internal UltraTree Tree { get; set; }

        public string Key { get; }

        /// <summary>The header text; the key where none is set.</summary>
        public string Text
        {
            get { return text ?? Key; }
            set { text = value; }
        }

        public Type DataType { get; set; } = typeof(string);

        public AllowCellEdit AllowCellEdit { get; set; }

        /// <summary>The editor that edits the column's cells (a combo editor drops down its value list).</summary>
        public object EditorComponent { get; set; }

        public UltraTreeNodeColumnLayoutInfo LayoutInfo { get; } = new UltraTreeNodeColumnLayoutInfo();

        public Appearance HeaderAppearance { get; } = new Appearance();

        public Appearance CellAppearance { get; } = new Appearance();

        public int Index
        {
            get { return ColumnSet.Columns.IndexOf(this); }
        }

        public void PerformAutoResize()
        {
            PerformAutoResize(ColumnAutoSizeMode.AllNodes);
        }

        /// <summary>Widens or narrows the column to show its values whole.</summary>
        public void PerformAutoResize(ColumnAutoSizeMode autoSizeMode)
        {
            Tree?.AutoResize(this);
        }
    }
}
