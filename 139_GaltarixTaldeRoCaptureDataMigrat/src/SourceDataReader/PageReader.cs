/*
 * Loads page rows for the documents of the current chunk and stores them, serialized, on each
 * document's hierarchy entry. Read takes the Document-type object ids from the chunk hierarchy.
 * RetrievePages runs one parent-id query under a retry wrapper and groups the rows per document.
 * ReadDocumentPage turns each row into a PageModel plus its stored index. Pages that carry a file,
 * text data or file-backed extensions are registered in the context's shared BinaryReferences map,
 * keyed by the document's OriginalId. Read then orders each document's pages by index, wraps them
 * as change-tracked Page objects and writes the protobuf bytes into DocIdReferences[docId].Pages.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Threading.Tasks;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation;
using Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;
using Barcode = Galtarix.CEBPM.DataLayer.Implementation.Model.OcrData.Barcode;
using Page = Galtarix.CEBPM.DataLayer.Implementation.Page;
using StickyNote = Galtarix.CEBPM.DataLayer.Implementation.Model.OcrData.StickyNote;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
  internal static class PageReader
  {
    /// <summary>
    /// Serialized text of an empty barcode list; a Barcodes column equal to it is skipped instead
    /// of deserialized.
    /// </summary>
    private const string EmptyBarcodes =
      "<?xml version=\"1.0\" encoding=\"utf-16\"?>\\n\\r<ArrayOfBarcode xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" " +
      "/>";

    /// <summary>
    /// Serialized text of an empty annotation list, with a real newline and carriage return after
    /// the declaration; an equal Annotations column is skipped.
    /// </summary>
    private const string EmptyAnnotations =
      "<?xml version=\"1.0\" encoding=\"utf-16\"?>\n\r<ArrayOfAnnotation xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" " +
      "/>";

    private static readonly Logger Logger = Logger.GetAssemblyLogger();

    /// <summary>
    /// pageExtensions maps a page id to its extension rows and is only read here; a page with no
    /// entry gets no renditions, text extensions or extension files.
    /// </summary>
    internal static async Task Read(ReadingContext context, Dictionary<Guid, List<Extension>> pageExtensions)
    {
      using (Logger.StartNewActivity(nameof(PageReader) + "." + nameof(Read) + "()"))
      {
        // The ids named pageIds are Document object ids; they are sent as parent ids, so the query
        // returns every page of those documents.
        List<Guid> pageIds = context.ChunkHierarchiesInfo.GetObjectIds(ObjType.Document).ToList();

        // With no documents in the chunk, no query is issued and no Pages bytes are written.
        if (pageIds.Count == 0)
        {
          return;
        }

        foreach (KeyValuePair<Guid, List<(PageModel Page, int Index)>> kvp in await RetrievePages(context, pageIds, pageExtensions))
        {
          Guid docId = kvp.Key;
          List<(PageModel Page, int Index)> pageTuples = kvp.Value;

          // Ensure pages are sorted by index
          pageTuples.Sort((p1, p2) => p1.Index.CompareTo(p2.Index));

          // Page.Create with a null first argument wraps each model, and the sorted order becomes
          // the stored order, so rows with indexes 2, 0, 1 are serialized as 0, 1, 2.
          ChangeTrackersList<Page> pages = new ChangeTrackersList<Page>();
          foreach ((PageModel Page, int Index) p in pageTuples)
          {
            pages.Add(Page.Create(null, p.Page));
          }

          // Documents missing from AllHierarchyObjects are skipped and keep whatever Pages value
          // they had.
          if (context.ChunkHierarchiesInfo.AllHierarchyObjects.TryGetValue(docId, out RootHierarchyObject docHierObject))
          {
            docHierObject.Hierarchy.DocIdReferences[docId].Pages = Utils.SerializeToBytes(pages);
          }
        }
      }
    }

    /// <summary>
    /// Returns a map from document id to its (page, index) pairs, in the order the reader yields
    /// them and not yet sorted.
    /// </summary>
    private static Task<Dictionary<Guid, List<(PageModel Page, int Index)>>> RetrievePages(ReadingContext context, IReadOnlyList<Guid> pageIds, Dictionary<Guid, List<Extension>> pageExtensions)
    {
      // The whole lambda, including opening the connection, is what the retry helper reruns, and
      // docPages is created inside it so each attempt builds its result from scratch.
      return TransactionExecutor.RunWithRetryAsync(async () =>
                                                   {
                                                     using (SqlConnection conn = new SqlConnection(context.ConnectionString))
                                                     {
                                                       await conn.OpenAsync(context.CancelToken);
                                                       SelectQuery query = PageTable.Queries.SelectAllDataByParentId;
                                                       // All document ids go in the single p1 parameter, so
                                                       // a chunk costs one round trip; the command timeout
                                                       // comes from the migration settings.
                                                       using (QueryDataReader reader = await query.ExecuteReaderAsync(
                                                                   sql => new SqlCommand(sql, conn) {CommandTimeout = context.Context.Settings.SqlCommandTimeout},
                                                                   query.PrepareParameters().Add(_.p1, pageIds),
                                                                   context.CancelToken))
                                                       {
                                                         Dictionary<Guid, List<(PageModel Page, int Index)>> docPages = new Dictionary<Guid, List<(PageModel, int)>>();

                                                         while (await reader.NextRecordAsync(context.CancelToken))
                                                         {
                                                           Guid pageId = reader.ReadGuid(PageTable.Columns.PageId);
                                                           Guid docId = reader.ReadGuid(PageTable.Columns.DocumentId);
                                                           // The indexer expects every document id in the
                                                           // result to be present in AllHierarchyObjects. The
                                                           // document object found here supplies the OriginalId
                                                           // that keys binary references. The shared
                                                           // BinaryReferences field is passed by ref so a map
                                                           // created lazily for the first page is stored back
                                                           // into the context.
                                                           RepositoryObject doc = context.ChunkHierarchiesInfo.AllHierarchyObjects[docId].FindHierarchyObject(docId);

                                                           (PageModel page, int index) = ReadDocumentPage(reader, pageId, doc, pageExtensions, ref context.ChunkHierarchiesInfo.BinaryReferences);

                                                           // The per-document list is created on the first row
                                                           // seen for that document.
                                                           if (!docPages.TryGetValue(docId, out List<(PageModel Page, int Index)> pagesList))
                                                           {
                                                             pagesList             = new List<(PageModel, int)>();
                                                             docPages[docId] = pagesList;
                                                           }

                                                           pagesList.Add((page, index));
                                                         }

                                                         return docPages;
                                                       }
                                                     }
                                                   }, context.CancelToken);
    }

    /// <summary>
    /// Reads one page row. The page index is returned beside the model rather than set on it, so
    /// the caller can sort. binaryRefs may be null on entry and is created only when the page needs
    /// a binary reference.
    /// </summary>
    private static (PageModel Page, int Index) ReadDocumentPage(QueryDataReader reader,
                                                                Guid            pageId,
                                                                RepositoryObject doc,
                                                                Dictionary<Guid, List<Extension>> extensions,
                                                                ref Dictionary<Guid, BinaryRefs> binaryRefs)
    {
      int index = reader.ReadInt(PageTable.Columns.PageIndex);
      Guid? fileId = reader.ReadNullableGuid(PageTable.Columns.FileId);
      Guid? textDataId = reader.ReadNullableGuid(PageTable.Columns.TextLinesId);

      // The boolean flags are read with a default of false, and Rotation and Side are cast
      // straight from the stored integers.
      PageModel page = new PageModel
                       {
                         Id = pageId.ToString(),
                         Rejected = reader.ReadBoolean(PageTable.Columns.Rejected, false),
                         RejectionReason = reader.ReadString(PageTable.Columns.RejectionReason),
                         Rotation = (RotationType)reader.ReadInt(PageTable.Columns.Rotation),
                         SplitPage = reader.ReadBoolean(PageTable.Columns.SplitPage, false),
                         Side = (PageSide)reader.ReadInt(PageTable.Columns.Side),
                         SheetId = reader.ReadString(PageTable.Columns.SheetId),
                         Width = reader.ReadInt(PageTable.Columns.Width),
                         Height = reader.ReadInt(PageTable.Columns.Height),
                         HorizontalResolution = (float)reader.ReadDouble(PageTable.Columns.HorizontalResolution),
                         VerticalResolution = (float)reader.ReadDouble(PageTable.Columns.VerticalResolution),
                         RejectedByFailure = reader.ReadBoolean(PageTable.Columns.RejectedByFailure, false)
                       };

      BinaryRefs       docBinaries = null;
      PageBinaryRefs   pageBinaries = null;
      // A page with neither a source file nor text-line data gets no PageBinaryRefs here; one may
      // still be created below for file-backed extensions.
      if (fileId.HasValue || textDataId.HasValue)
      {
        pageBinaries = new PageBinaryRefs { SourceId = fileId, TextDataId = textDataId };

        if (binaryRefs == null)
        {
          binaryRefs = new Dictionary<Guid, BinaryRefs>();
        }

        // Binary references are grouped per document under doc.OriginalId, with the document
        // itself as Parent.
        if (!binaryRefs.TryGetValue(doc.OriginalId, out docBinaries))
        {
          docBinaries                   = new BinaryRefs { Parent = doc };
          binaryRefs[doc.OriginalId] = docBinaries;
        }

        // A page id seen again for one document replaces its earlier entry.
        docBinaries.PagesBinaries[pageId] = pageBinaries;
      }

      // Any extension whose name has the internal prefix is handled as a rendition: its TextValue
      // is deserialized and added to PageRenditions under the rendition's own name. Other
      // extensions are kept as text only when their text is non-empty.
      if (extensions.TryGetValue(pageId, out List<Extension> pageExt))
      {
        foreach (Extension ext in pageExt)
        {
          bool isRendition = Utils.IsInternal(ext);
          if (isRendition)
          {
            SourceData.Rendition pageRendition = SourceData.Rendition.Deserialize(ext.TextValue);
            page.PageRenditions.Add(new KeyValuePair<string, PageRendition>(pageRendition.Name, new PageRendition
                                                                                            {
                                                                                              Size                 = pageRendition.Size,
                                                                                              Name                 = pageRendition.Name,
                                                                                              HorizontalResolution = pageRendition.HorizontalResolution,
                                                                                              VerticalResolution   = pageRendition.VerticalResolution
                                                                                            }));
          }
          else if (!string.IsNullOrEmpty(ext.TextValue))
          {
            page.TextExtensions.Add(ext.Name, ext.TextValue);
          }

          // File-backed extensions, internal or not, are recorded as binary references. The map,
          // the page entry and the document entry are created lazily when the page had no file or
          // text data of its own.
          if (ext.FileId.HasValue)
          {
            if (binaryRefs == null)
            {
              binaryRefs = new Dictionary<Guid, BinaryRefs>();
            }

            if (pageBinaries == null)
            {
              pageBinaries = new PageBinaryRefs();
            }

            // docBinaries is already set when the page had its own file or text data, or when an
            // earlier extension of this page created it.
            if (docBinaries == null && !binaryRefs.TryGetValue(doc.OriginalId, out docBinaries))
            {
              docBinaries                   = new BinaryRefs { Parent = doc };
              binaryRefs[doc.OriginalId] = docBinaries;
            }

            // Unlike the indexer assignment above, this leaves an existing entry in place, so a
            // page entry registered earlier in this call is not replaced.
            if (!docBinaries.PagesBinaries.ContainsKey(pageId))
            {
              docBinaries.PagesBinaries.Add(pageId, pageBinaries);
            }

            if (isRendition)
            {
              if (pageBinaries.Renditions == null)
              {
                pageBinaries.Renditions = new Dictionary<string, Guid>();
              }

              // Keyed by the extension name with the internal prefix and rendition category
              // removed; Dictionary.Add throws if two extensions of one page yield the same key.
              pageBinaries.Renditions.Add(Utils.GetRenditionName(ext), ext.FileId.Value);
            }
            else
            {
              if (pageBinaries.BinaryExtensions == null)
              {
                pageBinaries.BinaryExtensions = new Dictionary<string, Guid>();
              }

              // Keyed by the full extension name; a repeated name on one page throws from
              // Dictionary.Add.
              pageBinaries.BinaryExtensions.Add(ext.Name, ext.FileId.Value);
            }
          }
        }
      }

      // Each classification column goes through the same converter, and text equal to the default
      // result set becomes an empty list.
      string fieldData = reader.ReadString(PageTable.Columns.LayoutClassificationResults);
      page.SetLayoutClassificationResults(Utils.ConvertClassificationResults(fieldData));

      fieldData = reader.ReadString(PageTable.Columns.ContentClassificationResults);
      page.SetContentClassificationResults(Utils.ConvertClassificationResults(fieldData));

      fieldData = reader.ReadString(PageTable.Columns.TdsResults);
      page.SetTdsClassificationResults(Utils.ConvertClassificationResults(fieldData));

      string annotations = reader.ReadString(PageTable.Columns.Annotations);
      // Only the empty-list XML itself is skipped. A null column value would throw in the
      // deserializer.
      if (annotations != EmptyAnnotations)
      {
        // Each stored annotation becomes a sticky note with the same author, position, text and
        // timestamp.
        foreach (Annotation annotation in ListSerializer.Deserialize<Annotation>(annotations))
        {
          page.StickyNotes.Add(new StickyNote
                               {
                                 Author = annotation.Author,
                                 Left = annotation.Left,
                                 Text = annotation.Text,
                                 Timestamp = annotation.Timestamp,
                                 Top = annotation.Top
                               });
        }
      }

      string barcodes = reader.ReadString(PageTable.Columns.Barcodes);
      // Same check as for annotations. This constant holds literal backslash-n-backslash-r
      // characters, so stored XML with real line breaks is parsed.
      if (barcodes != EmptyBarcodes)
      {
        foreach (SourceData.Barcode barcode in ListSerializer.Deserialize<SourceData.Barcode>(barcodes))
        {
          // Source barcodes are copied field by field into the data layer's barcode type.
          page.Barcodes.Add(new Barcode
                            {
                              Left = barcode.Left,
                              Text = barcode.Text,
                              BarcodeType = barcode.BarcodeType,
                              Top = barcode.Top,
                              Height = barcode.Height,
                              Orientation = barcode.Orientation,
                              Width = barcode.Width
                            });
        }
      }

      return (page, index);
    }
  }
}
