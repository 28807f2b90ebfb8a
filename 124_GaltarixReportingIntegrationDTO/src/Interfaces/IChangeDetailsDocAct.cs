/*
 * Contract for a document-level change record within a batch edit. Besides the common action type,
 * time, interactive flag, sequence number and comments, it names the document, a second document
 * id, export connector and export id, completion state and a reject note.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IChangeDetailsDocAct : IColumnInfo
    {
        #region Properties

        int ChangeDetailsDocActKey { get; set; }

        int BatchEditKey { get; set; }

        string ParentAltKey { get; set; }

        string DocId { get; set; }

        int ActionType { get; set; }

        DateTime ActionDatetime { get; set; }

        string OtherDocId { get; set; }

        string ExportConnector { get; set; }

        string ExportDocId { get; set; }

        bool IsInteractive { get; set; }

        bool IsProcessingCompleted { get; set; }

        string RejectNote { get; set; }

        int SequenceNum { get; set; }

        string Comments { get; set; }

        #endregion
    }
}
