// Part of the stand-in for the tree grid control's ActiveX wrapper (Galtarix.Memphis.TreeGrid): the control's
// indexed properties (CellText(row, col), ItemData(row), ColumnText(col), ...). Each property returns one of these,
// whose default indexer reads and writes the value, so that callers write Grid.CellText(row, col) = text as they do.
namespace Galtarix.Memphis.TreeGrid
{
    using System;

    /// <summary>A value per row.</summary>
    public sealed class TreeGridItems<T>
    {
        private readonly Func<int, T> get;
        private readonly Action<int, T> set;

        internal TreeGridItems(Func<int, T> get, Action<int, T> set = null)
        {
            this.get = get;
            this.set = set;
        }

        public T this[int index]
        {
            get => get(index);
            set => (set ?? throw new NotSupportedException("The property is read-only."))(index, value);
        }
    }

    /// <summary>A value per cell.</summary>
    public sealed class TreeGridCells<T>
    {
        private readonly Func<int, short, T> get;
        private readonly Action<int, short, T> set;

        internal TreeGridCells(Func<int, short, T> get, Action<int, short, T> set)
        {
            this.get = get;
            this.set = set;
        }

        public T this[int row, short col]
        {
            get => get(row, col);
            set => set(row, col, value);
        }
    }

    /// <summary>A value per column.</summary>
    public sealed class TreeGridColumns<T>
    {
        private readonly Func<short, T> get;
        private readonly Action<short, T> set;

        internal TreeGridColumns(Func<short, T> get, Action<short, T> set = null)
        {
            this.get = get;
            this.set = set;
        }

        public T this[short col]
        {
            get => get(col);
            set => (set ?? throw new NotSupportedException("The property is read-only."))(col, value);
        }
    }
}
