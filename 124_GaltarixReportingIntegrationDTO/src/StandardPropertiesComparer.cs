/*
 * Exposes StandardProperties.CompareTo as a static two-argument method usable as a sort
 * comparison.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO
{
    public class StandardPropertiesComparer
    {
        public static int CompareSortOrder(StandardProperties thisItem, StandardProperties comparedTo)
        {
            return (thisItem.CompareTo(comparedTo));
        }
    }
}
