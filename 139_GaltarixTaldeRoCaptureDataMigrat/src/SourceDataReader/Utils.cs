/*
 * Shared helpers for the source-data readers. Objects are turned into bytes with the protobuf
 * serializer over a pooled memory stream. XML lists are read with ListSerializer unless they equal
 * a known empty constant. Extension lists are split into text extensions for the object and file
 * ids collected into a shared map of BinaryRefs keyed by the owner's OriginalId; callers pass that
 * map by ref so a lazily created map reaches them. Source classification results are copied into
 * the data layer's type, and internal extension names are built and recognised by a fixed prefix
 * followed by a category.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Implementation;
using Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking;
using Galtarix.CEBPM.DataLayer.Implementation.Serialization;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;
using ClassificationResult = Galtarix.CEBPM.DataLayer.Api.ClassificationResult;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
  /// <summary>
  /// Various utility methods.
  /// </summary>
  internal static class Utils
  {
    /// <summary>
    /// XML of the default classification results. Input equal to this text converts to an empty
    /// list instead of being parsed.
    /// </summary>
    private const string EmptyClassResults =
      "<?xml version=\"1.0\" encoding=\"utf-16\"?>\n\r<ArrayOfClassificationResult xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"><ClassificationResult><Confidence>0</Confidence><ResultType>2051</ResultType><DocumentTypeId>ABE43C6F8EE5484384584567F0197F8C</DocumentTypeId></ClassificationResult><ClassificationResult><Confidence>0</Confidence><ResultType>2050</ResultType><DocumentTypeId>BD0FD32C0FD94FC79A60451B526934D2</DocumentTypeId></ClassificationResult><ClassificationResult><Confidence>0</Confidence><ResultType>2</ResultType><DocumentTypeId>B6DBD919E04349F2A279DCD7DB741F26</DocumentTypeId></ClassificationResult><ClassificationResult><Confidence>0</Confidence><ResultType>2</ResultType><DocumentTypeId>60F89734F72711E5B9CC000C29ECD703</DocumentTypeId></ClassificationResult><ClassificationResult><Confidence>0</Confidence><ResultType>0</ResultType><DocumentTypeId>54D071796A6C41B191B276989730CDB3</DocumentTypeId></ClassificationResult></ArrayOfClassificationResult>";

    // Names of internal extensions
    private const string InternalExtensionPrefix = "{36332D69-42A5-404F-B884-EE0A4ECA7512}";
    private const string AllFieldChangesExtensionCategory = "{B55E41CE-B4EE-425B-ADC5-49902EE14A6D}"; // AllFieldChanges
    private const string WordsIdExtensionCategory = "{31BA7F8B-ECD0-4795-A745-6E8BED9EC671}"; // WordIds

    private const string RenditionExtensionCategory = "{3C1DBA0B-94B4-446F-A8C3-CA14448F333A}"; // Renditions

    /// <summary>
    /// Any serialization failure is written to the migration log and rethrown unchanged. ToArray
    /// copies the written bytes, so the result does not depend on the stream after it is disposed.
    /// </summary>
    internal static byte[] SerializeToBytes<T>(T obj)
    {
      try
      {
        using (MemoryStream stream = MemoryStreamPool.Instance.GetStream())
        {
          ProtobufSerializer<T>.Serialize(obj, stream);
          return stream.ToArray();
        }
      }
      catch (Exception exception)
      {
        MigrationLog.LogError(exception.ToString());
        throw;
      }
    }

    /// <summary>
    /// Reverse of SerializeToBytes; it wraps the given array in a plain stream instead of taking
    /// one from the pool.
    /// </summary>
    internal static T DeserializeFromBytes<T>(byte[] bytes)
    {
      using (MemoryStream stream = new MemoryStream(bytes))
      {
        return ProtobufSerializer<T>.Deserialize(stream);
      }
    }

    /// <summary>
    /// Treats any input equal to emptyConstant as an empty list.
    /// </summary>
    internal static IList<T> DeserializeXml<T>(string xml, string emptyConstant)
    {
      // The comparison is ordinal and exact, so text differing from the constant by even
      // whitespace or line breaks is parsed normally.
      return string.Equals(xml, emptyConstant, StringComparison.Ordinal) 
        ? new List<T>() 
        : ListSerializer.Deserialize<T>(xml);
    }

    /// <summary>
    /// Gets the dictionary of the parent object's extension values. For binary extensions, provides a list of file ids to attach to object references.
    /// </summary>
    /// <param name="parentObject">The parent object.</param>
    /// <param name="binaryReferences">Binary references</param>
    /// <returns>The dictionary of the parent object's extension values</returns>
    internal static ChangeTrackingDictionary<string, string> GetTextExtensionsAndCollectFileIds(RepositoryObject parentObject, ref Dictionary<Guid, BinaryRefs> binaryReferences)
    {
      // Objects without an extension list yield null, not an empty dictionary.
      if (parentObject.Extensions == null)
      {
        return null;
      }

      ChangeTrackingDictionary<string, string> textExtensions = new ChangeTrackingDictionary<string, string>();

      foreach (Extension ext in parentObject.Extensions)
      {
        // Internal extensions never appear as text, but their file ids are still collected below.
        if (!string.IsNullOrEmpty(ext.TextValue) && !IsInternal(ext))
        {
          textExtensions.Add(ext.Name, ext.TextValue);
        }

        if (ext.FileId.HasValue)
        {
          if (binaryReferences == null)
          {
            binaryReferences = new Dictionary<Guid, BinaryRefs>();
          }

          // The first file-backed extension of an object creates its BinaryRefs with the
          // dictionary seeded by that file, and later ones are added to it. A repeated extension
          // name throws from Dictionary.Add.
          if (!binaryReferences.TryGetValue(parentObject.OriginalId, out BinaryRefs binaries))
          {
            binaries = new BinaryRefs
                       {
                         Parent           = parentObject,
                         BinaryExtensions = new Dictionary<string, Guid>
                                            {
                                              {ext.Name, ext.FileId.Value}
                                            }
                       };
            binaryReferences[parentObject.OriginalId] = binaries;
          }
          else
          {
            binaries.BinaryExtensions.Add(ext.Name, ext.FileId.Value);
          }
        }
      }

      return textExtensions;
    }

    internal static byte[] GetTextExtensionsAsBinaryAndCollectFileIds(RepositoryObject parentObject, ref Dictionary<Guid, BinaryRefs> binaryReferences)
    {
      // The null check keeps objects without extensions as null bytes instead of serializing a
      // null dictionary.
      return parentObject.Extensions != null ? SerializeToBytes(GetTextExtensionsAndCollectFileIds(parentObject, ref binaryReferences)) : null;
    }

    internal static IList<ClassificationResult> ConvertClassificationResults(string classResultsData)
    {
      // The default result XML short-circuits to an empty list, so the new list is sized 0 and
      // nothing is converted.
      IList<SourceData.ClassificationResult> oldClsResults = DeserializeXml<SourceData.ClassificationResult>(classResultsData, EmptyClassResults);
      List<ClassificationResult> newResults = new List<ClassificationResult>(oldClsResults.Count);
      ConvertClassificationResults(oldClsResults, newResults);

      return newResults;
    }

    /// <summary>
    /// Appends to the caller's list without clearing it first.
    /// </summary>
    internal static void ConvertClassificationResults(string classResultsData, IList<ClassificationResult> newList)
    {
      ConvertClassificationResults(DeserializeXml<SourceData.ClassificationResult>(classResultsData, EmptyClassResults), newList);
    }

    private static void ConvertClassificationResults(IList<SourceData.ClassificationResult> oldClsResults, IList<ClassificationResult> newResults)
    {
      // Only Confidence, DocumentTypeId and ResultType are copied.
      foreach (SourceData.ClassificationResult result in oldClsResults)
      {
        newResults.Add(new ClassificationResult
                       {
                         Confidence = result.Confidence,
                         DocumentTypeId = result.DocumentTypeId,
                         ResultType = result.ResultType
                       });
      }
    }

    /// <summary>
    /// For field "Total" this yields the internal prefix, then the all-field-changes category, then
    /// "F_Total_AllFieldChanges".
    /// </summary>
    internal static string GetAllFieldChangesExtName(string fieldName)
    {
      return CreateInternalExtensionName(AllFieldChangesExtensionCategory, "F_" + fieldName + "_AllFieldChanges");
    }

    /// <summary>
    /// For field "Total" this yields the internal prefix, then the word-ids category, then
    /// "F_Total_WordsIds".
    /// </summary>
    internal static string GetWordIdsExtName(string fieldName)
    {
      return CreateInternalExtensionName(WordsIdExtensionCategory, "F_" + fieldName + "_WordsIds");
    }

    /// <summary>
    /// Only the prefix is tested, so every internal category counts as internal, not just
    /// renditions.
    /// </summary>
    internal static bool IsInternal(Extension ext)
    {
      return ext.Name.StartsWith(InternalExtensionPrefix);
    }

    internal static string GetRenditionName(Extension ext)
    {
      // Removes the prefix followed by the rendition category wherever it occurs. A name made of
      // those two plus "Front" gives "Front", and a name without them is returned unchanged.
      return ext.Name.Replace(InternalExtensionPrefix + RenditionExtensionCategory, string.Empty);
    }

    private static string CreateInternalExtensionCategoryName(string category)
    {
      return string.Format(
        CultureInfo.InvariantCulture,
        "{0}{1}",
        InternalExtensionPrefix,
        category);
    }

    /// <summary>
    /// Builds prefix, then category, then name, with invariant-culture formatting so the result
    /// does not vary by locale.
    /// </summary>
    private static string CreateInternalExtensionName(string category, string name)
    {
      return string.Format(
        CultureInfo.InvariantCulture,
        "{0}{1}",
        CreateInternalExtensionCategoryName(category),
        name);
    }
  }
}
