/*
 * Contract for a change record within a batch edit that carries no document, page, folder or field
 * id: only action type, time, interactive flag, sequence number and comments.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsGeneralAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsGeneralActKey { get; set; }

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
