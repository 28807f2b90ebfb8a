namespace Galtarix.Server.Scheduler.Interface
{
  public enum eBatchCloseMode
  {
    /// <summary>
    /// Values follow declaration order from 0. BatchCloseFinal is therefore the default for a task
    /// whose BatchModeState was never set.
    /// </summary>
    BatchCloseFinal,    // Close-Task für das Schließen vom letzten Dokument, z.B.: Move done
    BatchCloseSuspend,   // Task nach OpenBatch und Dokumenten-relaterten Task (später dann Dokumenten auf nicht-verarbeiteten Status reseten)
    BatchCloseError, // Close-Task für OpenBatch-Task-Fehler (z.B.: in OpenBatch werden Fehler bei Value-Rules geworfen)
    BatchCloseChild,  // Close-Task für das Schließen vom Child-Batch
    BatchCloseParent   // Close-Task welche Aktionen vom parent nach dem verarbeiten vom Child-Batch aufruft
  }
}
