/*
 * Declares one int comparison of two StandardProperties items by sort order.
 */
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IStandardPropertiesComparer
    {
        int CompareSortOrder(StandardProperties thisItem, StandardProperties comparedTo);
    }
}
