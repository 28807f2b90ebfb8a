// Part of the Infragistics stand-in (no counterpart in the library): compares list items by
// reference, so that a grid row stays with its item when the list changes.
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics.Win.UltraWinGrid
{
    internal sealed class ReferenceComparer : IEqualityComparer<object>
    {
        internal static readonly ReferenceComparer Instance = new ReferenceComparer();

        public new bool Equals(object x, object y)
        {
            return ReferenceEquals(x, y);
        }

        public int GetHashCode(object obj)
        {
            return RuntimeHelpers.GetHashCode(obj);
        }
    }
}
