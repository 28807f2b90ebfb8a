/*
 * Contract for a page-level change record within a batch edit: the page, another page id, its
 * document and a reject note, plus the common action type, time, interactive flag, sequence number
 * and comments.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsPageAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsPageActKey { get; set; }

        int BatchEditKey { get; set; }

        string ParentAltKey { get; set; }

        string PageId { get; set; }

        string OtherPageId { get; set; }

        string DocId { get; set; }

        int ActionType { get; set; }

        DateTime ActionDatetime { get; set; }

        bool IsInteractive { get; set; }

        string RejectNote { get; set; }

        int SequenceNum { get; set; }

        string Comments { get; set; }
        #endregion
    }
}
