using System.ServiceModel;

namespace Galtarix.Server.Scheduler.Interface
{
  // Der Scheduler kommuniziert mit seinen Clients mit den folgenden Prozessoperationen.
  [ServiceContract]
  public interface IScheduler
  {
    // Anlegen einer neuen Session (= Anlegen eines neuen SchedulerThread im Scheduler-Prozess).
    [OperationContract]
    int CreateSession(string projectName, int processId, int clientId);

    // Abbrechen einer Session.
    // Die Verarbeitung der Session wird dabei unmittelbar abgebrochen und schon vorgenommene
    // Aktionen (Erzeugen von Ordnern, Dokumenten usw. werden rückgängig gemacht).
    // Die Session selbst, bzw. der vom Scheduler angelegte SchedulerThread bleibt aber bestehen
    // und steht sofort für neue Aufgabe wieder bereit.
    [OperationContract]
    void CancelSession(int sessionId);

    // Beenden einer Session: der Scheduler gibt die vom SchedulerThread allokierten Ressourcen
    // frei. Gleichzeitig werden Sammelaktivitäten zu dieser Session eingestellt (es gibt aber noch keine
    // abschließende Verarbeitung von Sammlungen, sondern nach dem Beenden der Session stehen erst mal
    // Ressourcen zum Weiterverarbeiten neuer Session bereit).
    [OperationContract]
    void CloseSession(int sessionId);


    // Hochstarten des Schedulers, Übergabe der Initialisierungsdaten.
    [OperationContract]
    void Initialize(InitSchedulerObject initSchedulerObject, int clientId);

    // Shutdown des Schedulers.
    [OperationContract]
    void Deinitialize(int clientId);

    // Setzen des Pfads fuer den Extraction-Prozess.
    [OperationContract]
    void SetExtractionProcessPath(string epPath);

    // Setzen des Pfads fuer den Batch-Processing-Prozess.
    [OperationContract]
    void SetBatchProcessingProcessPath(string bppPath);


    // Übergabe der aktuellen Batch-Infos.
    [OperationContract]
    void SetBatchInfo(BatchStructureInfo batchStructureInfo, int sessionId);

    // Abrufen der Partition Infos.
    [OperationContract]
    PartitionInfo[] GetPartitionInfos();


    // Starten einer neuen Aufgabe.
    [OperationContract]
    void ProcessTask(SchedulerTask schedulerTask, int sessionId);

    // Warten auf das Ende der Verarbeitung im Scheduler.
    [OperationContract]
    SchedulerTask WaitForTaskCompletion(int sessionId);


    // Indikation der maximal genutzten CPUs.
    int MaxUsedCores
    {
      // WCF has no property operations, so each accessor is published as its own operation.
      [OperationContract]
      get;
      // Setting the value is a remote call like any other operation and can fail with a
      // communication error.
      [OperationContract]
      set;
    }
  }
}
