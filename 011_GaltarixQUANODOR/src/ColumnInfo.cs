using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR
{
    /// <summary>
    /// Titles and mask are parallel lists: the entry at index i of ColumnMask sets visibility of
    /// the column titled at index i.
    /// </summary>
    [DataContract]
    public class ColumnInfo
    {
        [DataMember]
        public List<string> ColumnTitle { set; get; }

        [DataMember]
        public List<bool> ColumnMask { set; get; }

        public ColumnInfo()
        {
            this.ColumnTitle = new List<string>();
            this.ColumnMask = new List<bool>();
        }

        public ColumnInfo(ColumnInfo source)
        {
            this.ColumnTitle = (source.ColumnTitle != null) ? new List<string>(source.ColumnTitle) : null;
            this.ColumnMask = (source.ColumnMask != null) ? new List<bool>(source.ColumnMask) : null;
        }

        public override bool Equals(object val)
        {
            ColumnInfo toCompare = val as ColumnInfo;
            if (toCompare == null)
            {
                return false;
            }
            return SameList(ColumnTitle, toCompare.ColumnTitle) && SameList(ColumnMask, toCompare.ColumnMask);
        }

        private static bool SameList<T>(List<T> a, List<T> b)
        {
            return (a == null || b == null) ? a == b : a.SequenceEqual(b);
        }

        public override int GetHashCode()
        {
            return HashCodeCalculator.CalculateHashCode(new List<object> { ColumnTitle == null ? 0 : ColumnTitle.Count });
        }
    }
}
