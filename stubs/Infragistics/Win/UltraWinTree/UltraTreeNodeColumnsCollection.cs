// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeColumnsCollection: the columns of a column set,
// in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeColumnsCollection : IEnumerable<UltraTreeNodeColumn>
    {
        private readonly List<UltraTreeNodeColumn> columns = new List<UltraTreeNodeColumn>();
        private readonly UltraTreeColumnSet columnSet;

        internal UltraTreeNodeColumnsCollection(UltraTreeColumnSet columnSet)
        {
            this.columnSet = columnSet;
        }

        public int Count
        {
            get { return columns.Count; }
        }

        public UltraTreeNodeColumn this[int index]
        {
            get { return columns[index]; }
        }

        /// <summary>Adds a column with the key and gives it.</summary>
        public UltraTreeNodeColumn Add(string key)
        {
            var column = new UltraTreeNodeColumn(columnSet, key);
            columns.Add(column);
            return column;
        }

        internal int IndexOf(UltraTreeNodeColumn column) => columns.IndexOf(column);

        public IEnumerator<UltraTreeNodeColumn> GetEnumerator()
        {
            return columns.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
