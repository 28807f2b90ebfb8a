/*
 * Names four extraction field kinds, numbered 0 to 3 by position.
 */
namespace Galtarix.Cascade.Forms
{
    public enum CscExtractionFieldType
    {
        CscFieldTypeEmpty,
        CscFieldTypeSimpleField,
        CscFieldTypeFieldGroup,
        CscFieldTypeTable
    }
}
