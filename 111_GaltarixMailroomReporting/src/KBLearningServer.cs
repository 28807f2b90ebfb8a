/*
 * Marks the batch's report documents completed when the batch closes, counting a document
 * completed only if the batch ended Ready or Completed.
 */
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting
{
    namespace Session
	{
        public class KBLearningServer : Module
        {
            public KBLearningServer(bool isDisabled = false)
                : base(isDisabled)
            {

            }

            
            internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
            {
                List<Document> reportDocuments = Batch.GetDocuments();
                foreach (Document reportDocument in reportDocuments)
                {
                    // Unlike Server, documents are never counted completed for Error or Suspended
                    // batches; for example, Suspended gives false for every document.
                    bool isCompleted = batchState == BatchState.Ready || batchState == BatchState.Completed;
                    reportDocument.SetCompleted(isCompleted);
                }
            }
        }
    }
}
