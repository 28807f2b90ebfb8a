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
        CscFieldTypePattern,
        // An OMR field, as the zone wizard's field detection (107) reads it.
        CSC_FIELD_TYPE_OMRFIELD = CscFieldTypeCheckBox
    }
}
