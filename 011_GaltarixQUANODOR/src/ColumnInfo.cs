/*
 * Copies and compares a column's title and mask lists, keeping a null list distinct from an empty
 * one so that a copy equals its source.
 */
using System.Collections.Generic;
using System.Linq;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// The rest of 034's ColumnInfo (built here, beside DatabaseProperties): the copy and the comparison that
    /// DatabaseProperties' copy constructor and Equals call.
    /// </summary>
    public partial class ColumnInfo
    {
        public ColumnInfo(ColumnInfo source)
        {
            // New lists are built so that later edits to the copy's titles or mask never reach the
            // source; a null list stays null rather than becoming empty.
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
            // Null matches only null, so a null list and an empty list differ; otherwise elements
            // are compared in order, so ["A","B"] and ["B","A"] differ.
            return (a == null || b == null) ? a == b : a.SequenceEqual(b);
        }

        public override int GetHashCode()
        {
            // Only the title count feeds the hash, and equal objects always share it, so the hash
            // agrees with Equals even though it ignores the mask.
            return HashCodeCalculator.CalculateHashCode(new List<object> { ColumnTitle == null ? 0 : ColumnTitle.Count });
        }
    }
}
