/*
 * Keeps a fixed list of accepted file types and answers questions about it. It lists the
 * extensions of one or more DocumentTypes and checks whether an extension or file name belongs to
 * given types. Types that are not in the list, such as Bitmap, XML or Zip, never match, even
 * though FileExtension defines them.
 */
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Transformation.Shared.FileExtensions
{
  public static class SupportedFileExtensions
  {
    private static readonly IList<FileExtension> SupportedExtensions;

    static SupportedFileExtensions()
    {
      // The list order sets the order of results. For example,
      // GetFileExtensionsList(DocumentType.Image) gives ".tif", ".tiff", ".jpg", ".jpeg", ".jpe",
      // ".png".
      SupportedExtensions = new List<FileExtension>
      {
        FileExtension.Tiff,
        FileExtension.Jpeg,
        FileExtension.Png,
        FileExtension.Pdf,
        FileExtension.Text,
        FileExtension.XDocument,
        FileExtension.XFolder
      };
    }

    /// <summary>
    /// Get list of supported file extension from specified document type group
    /// </summary>
    /// <param name="type">Document type like pdf, image, text etc.</param>
    /// <returns>list of supported file extensions</returns>
    public static IEnumerable<string> GetFileExtensionsList(DocumentType type)
    {
      var fileExtensions = new List<string>();

      // Each matching type adds its default extension followed by its extra ones. A type with no
      // entry in the list gives an empty list.
      var filteredExtensions = SupportedExtensions.Where(o => o.Type.Equals(type));
      foreach (var fileExtension in filteredExtensions)
      {
        fileExtensions.Add(fileExtension.Default);
        fileExtensions.AddRange(fileExtension.AdditionalExtensions);
      }

      return fileExtensions;
    }

    public static IEnumerable<string> GetFileExtensionsList(DocumentType[] type)
    {
      var fileExtensions = new List<string>();
      // The groups are concatenated in array order, and a type that appears twice adds its
      // extensions twice.
      foreach (var extensionGroup in type.Select(GetFileExtensionsList))
      {
        fileExtensions.AddRange(extensionGroup);
      }

      return fileExtensions;
    }

    /// <summary>
    /// ".bmp" gives false here, because Bitmap is not among the supported types.
    /// </summary>
    public static bool IsImageExtension(string extension)
    {
      return IsExtensionOfType(extension, new[] { DocumentType.Image });
    }

    public static bool IsTextExtension(string extension)
    {
      return IsExtensionOfType(extension, new[] { DocumentType.Text });
    }

    public static bool IsPdfExtension(string extension)
    {
      return IsExtensionOfType(extension, new[] { DocumentType.PDF });
    }

    public static bool IsXDocumentExtension(string extension)
    {
      return IsExtensionOfType(extension, new[] { DocumentType.XDocument });
    }

    public static bool IsXFolderExtension(string extension)
    {
      return IsExtensionOfType(extension, new[] { DocumentType.XFolder });
    }

    public static bool IsExtensionOfType(string extension, DocumentType[] types)
    {
      // A null extension throws NullReferenceException here. FileExtension.Contains applies
      // Path.GetExtension again, so a full file name such as "a.PDF" also matches.
      extension = extension.ToLowerInvariant();
      return SupportedExtensions.Where(fileExtension => types.Contains(fileExtension.Type)).Any(fileExtension => fileExtension.Contains(extension));
    }
  }
}
