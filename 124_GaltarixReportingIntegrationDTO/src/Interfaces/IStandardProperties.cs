/*
 * Adds dirty, delete-flag and sort-order state to IComparable, with Equals and CompareTo overloads
 * typed on StandardProperties alongside the inherited object-based CompareTo.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IStandardProperties : IComparable
    {
        #region Properties
        bool IsDirty { get; set; }
        bool IsFlaggedForDelete { get; set; }
        int SortOrder { get; set; }
        #endregion Properties

        #region Methods
        bool Equals(StandardProperties comparedTo);

        int CompareTo(StandardProperties comparedTo);

        #endregion Methods
    }
}
