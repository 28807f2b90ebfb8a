/*
 * Lists the kinds of extraction field as integer codes, and many alias names share the codes 1, 2
 * and 3.
 */
namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>Enumeration of extraction field types.</summary>
    public enum CscExtractionFieldType
    {
        
        /// <summary>
        /// Zero is the default value of this enum type, so a field of this type that was never set
        /// reads as CscFieldTypeEmpty.
        /// </summary>
        CscFieldTypeEmpty = 0,
        
        CscFieldTypeSimpleField = 1,
        
        CscFieldTypeFieldGroup = 2,
        
        CscFieldTypeTable = 3,
        // Further names that callers use.
        eCscFieldTypeTable = CscFieldTypeTable,
        /// <summary>
        /// Aliases compare equal to their base name, so (CscExtractionFieldType)3 == kscftTable is
        /// true. A switch cannot give two aliases of one code as separate case labels, and ToString
        /// may return any of the names that share a code.
        /// </summary>
        Table = CscFieldTypeTable,
        CscExtractionFieldTypeTable = CscFieldTypeTable,
        ceftTable = CscFieldTypeTable,
        cnTable = CscFieldTypeTable,
        CscExtractionFieldType_Table = CscFieldTypeTable,
        kscftTable = CscFieldTypeTable,
        CscFieldTable = CscFieldTypeTable,
        cscExtractionFieldTable = CscFieldTypeTable,
        cettTable = CscFieldTypeTable,
        CscFieldTypeField = CscFieldTypeSimpleField,
        Value = CscFieldTypeSimpleField,
        CscExtractionSingleFieldType = CscFieldTypeSimpleField,
        cscFieldTypeScalar = CscFieldTypeSimpleField,
        FLD_EXT_SINGLESTRING = CscFieldTypeSimpleField,
        eExFldRegular = CscFieldTypeSimpleField,
        CscFieldNormal = CscFieldTypeSimpleField,
        eCscFixField = CscFieldTypeSimpleField,
        CscExtractionMultiFieldType = CscFieldTypeFieldGroup,
        kGroup = CscFieldTypeFieldGroup,
        EFT_IMAGEONLY = 4,
        eDocumentField = 5,
        kscftDocument = CscFieldTypeSimpleField,
        kscftPage = CscFieldTypeFieldGroup,
        cscFieldButtonRadioGroup = 8
    }
}
