/*
 * WCF service contract for a batch-processing process: it is initialized with BatchProcessingInfo,
 * starts batches, reports how a wait with a timeout ended, and can cancel or quit.
 */
using System;
using System.ServiceModel;

namespace Galtarix.Server.Scheduler.Interface
{
  [ServiceContract]
  public interface IBatchProcessingProcess
  {
    [OperationContract]
    void InitializeProcess(BatchProcessingInfo info);

    [OperationContract]
    void StartProcessNextBatch();

    [OperationContract]
    eBatchCompletionState WaitForBatchCompletion(TimeSpan waitTimout);

    [OperationContract]
    void CancelActiveBatch();

    [OperationContract]
    void QuitProcess();
  }
}
