using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration
{
  /// <summary>
  /// Internal bridge from a document to its transfer object.
  /// </summary>
  interface IDocumentInternal
  {
    /// <summary>
    /// This flag should be set to true before closing batch, because reporting will be
    /// forced to transmit complete docunment to Server.
    /// </summary>
    bool IsExportedCompletely { set; }

    /// <summary>
    /// Return the DataTransfer object.
    /// Implementers are strongly advised to hide this method from external assemblies.
    /// </summary>
    IStatusKcDoc __GetInternalObject();
  }
}
