/*
 * Edit state for a DTO. Comparison and equality look only at SortOrder, so two instances with
 * different flags but the same SortOrder count as equal.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Dirty, delete and sort-order state of an editable DTO; instances order by SortOrder.
    /// </summary>
    [Serializable]
    public class StandardProperties : IStandardProperties
    {
        public bool IsDirty { get; set; }
        public bool IsFlaggedForDelete { get; set; }
        public int SortOrder { get; set; }

        public bool Equals(StandardProperties comparedTo)
        {
            // Equal means equal SortOrder. IsDirty and IsFlaggedForDelete are not compared.
            return comparedTo != null && CompareTo(comparedTo) == 0;
        }

        public int CompareTo(StandardProperties comparedTo)
        {
            // Null sorts first: comparing to null returns 1.
            return comparedTo == null ? 1 : SortOrder.CompareTo(comparedTo.SortOrder);
        }

        public int CompareTo(object obj)
        {
            // An object that is not a StandardProperties becomes null through "as", so it also
            // returns 1.
            return CompareTo(obj as StandardProperties);
        }
    }
}
