/*
 * Extraction field shapes: empty is 0, then simple field, field group and table.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscExtractionFieldType
    {
        CscFieldTypeEmpty = 0,
        CscFieldTypeSimpleField,
        CscFieldTypeFieldGroup,
        CscFieldTypeTable
    }
}
