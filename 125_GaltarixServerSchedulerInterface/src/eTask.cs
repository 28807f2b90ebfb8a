namespace Galtarix.Server.Scheduler.Interface
{
  public enum eTask
  {
    /// <summary>
    /// UndefinedTask is 0, the value a task has before any InitFor method runs. A task left in this
    /// state was never initialized for a real operation.
    /// </summary>
    UndefinedTask,              // Hilfs-/Fehlertask, signalisiert Unklarheit über den Zweck des Tasks
    OpenBatchProcess,           // Task: Verarbeitungsstrang (BatchStructure->Project) öffnen und Batch-Lockierung
    DoFoldering,                // Task: Foldering für Batch XYZ starten (HotFolder importiert neue Datei als Posting-Page im Ingestion-Folder (Singel- oder Multipage-TiFF))
    SeparateDocument,           // Task: Trennung eines Postings in Dokumente
    ProcessDocument,            // Task: Verarbeiten/Fertigstellen eines neuen Dokuments aus einem Posting
    CloseBatchProcess,          // Task: Verarbeitungsstrang (Project->BatchStructure) schließen und Batch-Lockierung aufheben
    OnlineLearning,             // Task: Onlinelearning für korrigierte Dokumente
    PdfGeneration,              // Task: PDF-Formular Generierung für ein Dokument
    /// <summary>
    /// For this task Data holds the database name and DbData holds the search terms, as set by
    /// InitForFuzzySearch.
    /// </summary>
    FuzzySearch,                // Task: Fuzzy Search
    AutoUpdateDictionaries,     // Task: Onlinelearning vom gefolderten Dokument
    AutoUpdateLocalDatabases,   // Task: Updates für Lookup Tabellen von der Quelle lokal auf die Server ziehen und weiterverteilen
    /// <summary>
    /// A task that the scheduler's partition queue serves ahead of every queued low-priority task.
    /// </summary>
    PUSH
  }
}
