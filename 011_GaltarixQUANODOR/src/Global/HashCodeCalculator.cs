using System;
using System.Collections.Generic;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Combines the hash codes of the members that an Equals override compares.
    /// </summary>
    public static class HashCodeCalculator
    {
        public static int CalculateHashCode(List<Object> objects)
        {
            unchecked
            {
                int hash = 17;
                foreach (Object item in objects)
                {
                    hash = hash * 31 + (item == null ? 0 : item.GetHashCode());
                }
                return hash;
            }
        }
    }
}
