// Stand-in for Infragistics.Win.UltraWinGrid.ColumnsCollection: the columns of a band, by index or by
// key (keys compare without case; an unknown key throws). Add makes an unbound column, whose cells
// keep their own values.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class ColumnsCollection : IEnumerable<UltraGridColumn>
    {
        private readonly UltraGridBand band;
        private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();

        internal ColumnsCollection(UltraGridBand band)
        {
            this.band = band;
        }

        public int Count
        {
            get { return columns.Count; }
        }

        public UltraGridColumn this[int index]
        {
            get { return columns[index]; }
        }

        public UltraGridColumn this[string key]
        {
            get
            {
                UltraGridColumn column = Find(key);
                if (column == null)
                {
                    throw new KeyNotFoundException("No column has the key '" + key + "'.");
                }

                return column;
            }
        }

        public UltraGridColumn Add()
        {
            int number = columns.Count;
            while (Find("Column " + number) != null)
            {
                number++;
            }

            var column = new UltraGridColumn("Column " + number);
            Append(column);
            return column;
        }

        /// <summary>Adds the designer's columns (UltraGridColumn objects).</summary>
        public void AddRange(object[] newColumns)
        {
            foreach (object column in newColumns)
            {
                Append((UltraGridColumn)column);
            }
        }

        internal int IndexOf(UltraGridColumn column)
        {
            return columns.IndexOf(column);
        }

        internal UltraGridColumn Find(string key)
        {
            return columns.Find(column => string.Equals(column.Key, key, StringComparison.OrdinalIgnoreCase));
        }

        internal void Append(UltraGridColumn column)
        {
            column.Band = band;
            columns.Add(column);
            band.Layout?.Grid.RefreshView();
        }

        /// <summary>Puts back the designer's columns, unbound, as binding a new list starts.</summary>
        internal void Reset(IEnumerable<UltraGridColumn> designedColumns)
        {
            columns.Clear();
            foreach (UltraGridColumn column in designedColumns)
            {
                column.PropertyDescriptor = null;
                column.Band = band;
                columns.Add(column);
            }
        }

        public IEnumerator<UltraGridColumn> GetEnumerator()
        {
            return columns.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public bool Exists(string key)
        {
            return Find(key) != null;
        }
    }
}
