/*
 * Property data types 0 to 3; percentages are carried as doubles.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocPropertyDataType
    {
        CscXDocPropertyDataTypeUnknown = 0,
        CscXDocPropertyDataTypeString = 1,
        CscXDocPropertyDataTypeBool = 2,
        CscXDocPropertyDataTypePercentAsDouble = 3
    }
}
