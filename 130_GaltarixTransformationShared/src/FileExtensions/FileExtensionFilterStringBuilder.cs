/*
 * Builds a file-dialog filter string, which is a chain of "description|pattern" pairs joined by
 * "|". Append collects extensions in order. ToString writes one entry per extension, then a
 * combined entry when any extensions were appended, and always a final all-files entry. Display
 * names come from the _lng resource class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Galtarix.Transformation.Shared.FileExtensions
{
  /// <remarks>
  /// Create your own FilterString based on available extensions
  /// Source: http://msdn.microsoft.com/en-us/library/microsoft.win32.filedialog.filter.aspx
  /// http://msdn.microsoft.com/en-us/library/x5zd3w2x.aspx
  /// </remarks>
  public sealed class FileExtensionFilterStringBuilder
  {
    private const string FILE_ASTERIX = "*";
    private const string FILE_FILTERSEPARATOR = "|";

    /// <summary>
    /// Keeps the extensions in call order, including repeats, and ToString emits them in that
    /// order.
    /// </summary>
    private readonly List<FileExtension> _filterEntries;

    public FileExtensionFilterStringBuilder()
    {
      _filterEntries = new List<FileExtension>();
    }

    public override string ToString()
    {
      // For example, after appending Png and Pdf, the result is "<png entry>|<pdf
      // entry>|<combined> (*.png, *.pdf)|*.png;*.pdf|<all files> (*.*)|*.*".
      var entries = GenerateEntryStrings(_filterEntries);
      var builder = new StringBuilder();
      foreach (var entry in entries)
      {
        builder.Append(entry);
        builder.Append(FILE_FILTERSEPARATOR);
      }

      // With nothing appended, only the all-files entry is written, so the string never ends with
      // a "|".
      if (_filterEntries.Any())
        AppendAllSupportedFilesEntry(builder);

      AppendAllFilesEntry(builder);

      return builder.ToString();
    }

    private static IEnumerable<string> GenerateEntryStrings(IEnumerable<FileExtension> filterEntries)
    {
      var entries = new List<string>();
      foreach (var extension in filterEntries)
      {
        var entryName = GetEntryNameFromFileExtension(extension);
        var formattedExtension = GetFileExtensionsString(extension, ", ");
        var pureExtension = GetFileExtensionsString(extension, ";");

        // Each entry shows readable patterns in brackets and the real dialog patterns after the
        // "|". For example, Jpeg gives "… (*.jpg, *.jpeg, *.jpe)|*.jpg;*.jpeg;*.jpe".
        entries.Add(string.Format("{0} ({1})|{2}", entryName, formattedExtension, pureExtension));
      }
      return entries;
    }

    private static string GetEntryNameFromFileExtension(FileExtension extension)
    {
      // XDocument, XFolder and Project types use fixed resource names. Text uses the schema with
      // the Text and Documents words. All other types put the extension's Name into the schema.
      if (extension.Type.Equals(DocumentType.XDocument))
        return FileExtensionFilterStringBuilder_lng.XDocuments;

      if (extension.Type.Equals(DocumentType.XFolder))
        return FileExtensionFilterStringBuilder_lng.XFolder;

      if (extension.Type.Equals(DocumentType.Project))
        return FileExtensionFilterStringBuilder_lng.FoxProject;

      if (extension.Type.Equals(DocumentType.Text))
        return string.Format(FileExtensionFilterStringBuilder_lng.EntryNameSchema, FileExtensionFilterStringBuilder_lng.Text, FileExtensionFilterStringBuilder_lng.Documents);

      // Only Image types get the images suffix. PDF, XML, Zip and the rest are labelled as
      // documents.
      var suffix = extension.Type == DocumentType.Image ? FileExtensionFilterStringBuilder_lng.Images : FileExtensionFilterStringBuilder_lng.Documents;
      return string.Format(FileExtensionFilterStringBuilder_lng.EntryNameSchema, extension.Name, suffix);
    }

    private static string GetFileExtensionsString(FileExtension fileExtension, string delimeter)
    {
      var builder = new StringBuilder();
      builder.Append(FILE_ASTERIX);
      builder.Append(fileExtension.Default);

      if (fileExtension.AdditionalExtensions.Any())
      {
        builder.Append(delimeter);
        // The Any check above makes Count at least 1 here, so last is always a real element.
        var last = fileExtension.AdditionalExtensions.Count == 0 ? string.Empty : fileExtension.AdditionalExtensions.Last();
        foreach (var additionalExtension in fileExtension.AdditionalExtensions)
        {
          builder.Append(FILE_ASTERIX + additionalExtension);
          // Because the delimiter is left out after the last extra extension, "*.tif" plus ".tiff"
          // gives "*.tif, *.tiff" with no trailing delimiter.
          if (!ReferenceEquals(additionalExtension, last))
            builder.Append(delimeter);
        }
      }
      return builder.ToString();
    }

    private void AppendAllSupportedFilesEntry(StringBuilder builder)
    {
      var extensions = string.Empty;
      var pureExtensions = string.Empty;
      for (var i = 0; i < _filterEntries.Count; i++)
      {
        var extension = _filterEntries[i];
        extensions += GetFileExtensionsString(extension, ", ");
        pureExtensions += GetFileExtensionsString(extension, ";");

        // The separator goes only between extensions, so the last one gets none.
        if (i < _filterEntries.Count - 1)
        {
          extensions += ", ";
          pureExtensions += ";";
        }
      }

      // The all-images label is used only when every appended type is Image. A single non-image
      // type switches the label to all supported files.
      var allFilesText = _filterEntries.Any(o => o.Type != DocumentType.Image) ? FileExtensionFilterStringBuilder_lng.AllSupportedFiles
                                                                               : FileExtensionFilterStringBuilder_lng.AllImageFiles;

      builder.AppendFormat("{0} ({1})|{2}", allFilesText, extensions, pureExtensions);
      builder.Append(FILE_FILTERSEPARATOR);
    }

    private static void AppendAllFilesEntry(StringBuilder builder)
    {
      builder.AppendFormat("{0} (*.*)|*.*", FileExtensionFilterStringBuilder_lng.AllFiles);
    }

    public void Append(FileExtension fileExtension)
    {
      // Null is ignored, so the builder never holds a null entry.
      if (fileExtension == null)
        return;

      _filterEntries.Add(fileExtension);
    }
  }
}
