/*
 * Contract for one named batch field value, linked to its batch action by KcBatchActionKey and
 * ParentAltKey.
 */
namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IBatchField : IColumnInfo
    {
        #region Properties

        int BatchFieldKey { get; set; }

        int KcBatchActionKey { get; set; }

        string ParentAltKey { get; set; }

        string FieldName { get; set; }

        string FieldValue { get; set; }

        #endregion
    }
}
