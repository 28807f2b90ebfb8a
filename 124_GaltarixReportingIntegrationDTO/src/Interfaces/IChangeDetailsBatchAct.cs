/*
 * Contract for a batch-level change record within a batch edit: action type, time, interactive
 * flag, sequence number and comments, plus IColumnInfo metadata.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsBatchAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsBatchActKey { get; set; }

        int BatchEditKey { get; set; }

        string ParentAltKey { get; set; }

        int ActionType { get; set; }

        bool IsInteractive { get; set; }

        DateTime ActionDatetime { get; set; }

        int SequenceNum { get; set; }

        string Comments { get; set; }

        #endregion
    }
}
