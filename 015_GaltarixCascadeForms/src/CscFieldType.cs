namespace Galtarix.Cascade.Forms
{
    /// <summary>
    /// The values run from zero in declaration order.
    /// </summary>
    public enum CscFieldType
    {
        CscFieldTypeUnknown,
        CscFieldTypeCheckBox,
        CscFieldTypeSimpleRect,
        CscFieldTypeOpenComb,
        CscFieldTypeCharBoxes,
        CscFieldTypeUnderline,
        CscFieldTypePattern
    }
}
