/*
 * Declares the WCF service contract for a capture module, whose operations cover login and logout,
 * listing and opening batches, ending a batch by closing, suspending, rejecting or abending it,
 * and lookups of notes, filter info, batch classes and field values. Every operation lists
 * CaptureModuleException as a fault contract, so clients can receive that type as a typed fault.
 */
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.GALNEREL.Backend;
using Galtarix.Mailroom.Common;

namespace Galtarix.GALNEREL.Module.Capture.Interface
{
   [ServiceContract]
   public interface ICaptureModuleService
   {
      /// <summary>
      /// Login returns nothing, so a failed login can reach the client only as a fault.
      /// </summary>
      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void Login(LoginInfo loginInfo, int moduleStep, int localeId, int internalProcessId);

      /// <summary>
      /// Logout takes no arguments, so the call itself does not say which login it ends.
      /// </summary>
      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void Logout();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BackendBatchList GetBatchList(BatchFilter filter);

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BackendReportingSessionInfo GetReportingSessionInfo();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BackendHighAvailabilityInfo GetBackendHighAvailabilityInfo();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BackendBatchToken OpenBatch(string batchId);

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BackendBatchToken OpenNextBatch(BatchFilter filter);

      /// <summary>
      /// GetBatchInfo takes no batch identifier, so the call does not say which batch it describes,
      /// unlike OpenBatch, which takes one.
      /// </summary>
      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      CaptureModuleBatchInfo GetBatchInfo();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void CloseBatch(ModifiedInfo modInfo);

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void SuspendBatch(ModifiedInfo modInfo);

      /// <summary>
      /// RejectBatch and AbendBatch take an error message alongside the modification info, which
      /// CloseBatch and SuspendBatch do not.
      /// </summary>
      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void RejectBatch(ModifiedInfo modInfo, string errMessage);

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      void AbendBatch(ModifiedInfo modInfo, string errMessage);

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      List<string> GetRejectionNotes();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      BatchFilterInfo GetBatchFilteringInfo();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      List<string> GetPublishedBatchClassCollection();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      List<string> GetBatchFieldNamesCollection();

      [OperationContract]
      [FaultContract(typeof(CaptureModuleException))]
      List<string> GetBatchFieldValuesCollection(string fieldName);
   }
}
