/*
 * Contract for a field-level change record within a batch edit: the document, field name and
 * column name, row id, and old and new values, alongside the common action type, time, interactive
 * flag, sequence number and comments.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsFieldAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsFieldActKey { get; set; }

        int BatchEditKey { get; set; }

        string ParentAltKey { get; set; }

        string DocId { get; set; }
        int ActionType { get; set; }

        DateTime ActionDatetime { get; set; }
        string FieldName { get; set; }

        string FieldColumnName { get; set; }

        int RowId { get; set; }

        bool IsInteractive { get; set; }

        int SequenceNum { get; set; }

        string Comments { get; set; }

        string OldValue { get; set; }

        string NewValue { get; set; }

        #endregion
    }
}
