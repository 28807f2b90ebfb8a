/*
 * WCF service contract, in the Galtarix.Server.Extraction namespace, through which an extraction
 * process gets its settings, an OCR process count and a project, and processes SchedulerTask
 * objects, returning a SchedulerTask for each.
 */
using System.ServiceModel;

namespace Galtarix.Server.Scheduler.Interface
{
  [ServiceContract(Namespace = "Galtarix.Server.Extraction")]
  public interface IExtractionProcess
  {
    [OperationContract]
    void InitializeProcess(ExtractionProcessInfo oProcessSettings);

    [OperationContract]
    void SetNumberOfOCRProcesses(int numOcrProcs);

    [OperationContract]
    SchedulerTask ProcessTask(SchedulerTask schedulerTask, bool emptyActivationCodes);

    [OperationContract]
    void LoadProject(SchedulerTask schedulerTask);

    [OperationContract]
    void DeinitializeProject();

    [OperationContract]
    void QuitProcess();
  }
}
