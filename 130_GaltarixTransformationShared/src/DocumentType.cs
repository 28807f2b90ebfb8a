namespace Galtarix.Transformation.Shared
{
  /// <summary>
  /// Kinds of document file that FileExtension groups its extensions by; NotSupported is 0.
  /// </summary>
  public enum DocumentType
  {
    NotSupported,
    Image,
    Text,
    PDF,
    DocumentTypePdfCdocImageOnly,
    Project,
    Classifier,
    XDocument,
    XFolder,
    XML,
    Lock,
    // The name under which the designer's viewer asks for PDF documents.
    Pdf = PDF
  }
}
