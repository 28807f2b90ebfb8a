/*
 * Contract for a folder-level change record within a batch edit, identified by FolderId and
 * carrying the common action type, time, interactive flag, sequence number and comments.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsFolderAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsFolderActKey { get; set; }

        int BatchEditKey { get; set; }

        string ParentAltKey { get; set; }

        string FolderId { get; set; }

        int ActionType { get; set; }

        bool IsInteractive { get; set; }

        DateTime ActionDatetime { get; set; }

        int SequenceNum { get; set; }

        string Comments { get; set; }

        #endregion
    }
}
