/*
 * Defines a fixed set of known file types, each with a display name, a default extension, optional
 * extra extensions and a DocumentType. Only the static instances exist, because the constructor is
 * private. Contains tests a name or path against all of a type's extensions.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace Galtarix.Transformation.Shared.FileExtensions
{
  /// <remarks>
  /// Behaviour inspired by http://msdn.microsoft.com/en-us/library/63etht.aspx
  /// </remarks>
  public sealed class FileExtension
  {
    /// <summary>
    /// The extensions are stored lowercase with a leading dot, which is the form Contains produces
    /// for its comparison.
    /// </summary>
    public static readonly FileExtension Bitmap = new FileExtension("Bitmap", ".bmp", DocumentType.Image, new[] { ".dib" });
    public static readonly FileExtension Text = new FileExtension("Text", ".txt", DocumentType.Text);
    public static readonly FileExtension Tiff = new FileExtension("TIFF", ".tif", DocumentType.Image, new[] { ".tiff" });
    public static readonly FileExtension Jpeg = new FileExtension("JPEG", ".jpg", DocumentType.Image, new[] { ".jpeg", ".jpe" });
    public static readonly FileExtension Png = new FileExtension("PNG", ".png", DocumentType.Image);
    public static readonly FileExtension Pdf = new FileExtension("PDF", ".pdf", DocumentType.PDF);
    public static readonly FileExtension Project = new FileExtension("Fox Project", ".fpr", DocumentType.Project);
    public static readonly FileExtension Classifier = new FileExtension("Classifier", ".dat", DocumentType.Classifier);
    public static readonly FileExtension XDocument = new FileExtension("XDocument", ".xdc", DocumentType.XDocument);
    public static readonly FileExtension XFolder = new FileExtension("XFolder", ".xfd", DocumentType.XFolder);
    public static readonly FileExtension Xml = new FileExtension("XML", ".xml", DocumentType.XML);
    public static readonly FileExtension Lock = new FileExtension("Lock", ".lck", DocumentType.Lock);
    public static readonly FileExtension Zip = new FileExtension("Zip Archive", ".zip", DocumentType.NotSupported);

    private FileExtension(string name, string defaultExtension, DocumentType type, IList<string> additionalExtentionsList = null)
    {
      Name = name;
      Default = defaultExtension;
      Type = type;
      // A null list becomes an empty list, so AdditionalExtensions is never null and callers can
      // enumerate it directly.
      AdditionalExtensions = additionalExtentionsList ?? new List<string>();
    }

    public string Name { get; private set; }
    public string Default { get; private set; }
    public IList<string> AdditionalExtensions { get; private set; }
    public DocumentType Type { get; private set; }

    public bool Contains(string extension)
    {
      extension = Path.GetExtension(extension);
      extension = string.IsNullOrEmpty(extension) ? string.Empty : extension.ToLowerInvariant();
      return Default.Equals(extension) || AdditionalExtensions.Contains(extension);
    }

    /// <summary>
    /// Returns the default extension, for example ".jpg" for Jpeg.
    /// </summary>
    public override string ToString()
    {
      return Default;
    }
  }
}
