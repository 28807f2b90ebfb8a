/*
 * Turns the source document rows of the current chunk into destination document rows and hangs
 * them on the in-memory hierarchies kept in the ReadingContext. Read binds all object ids of the
 * chunk to one query and walks the result row by row. For each row it resolves the root and the
 * parent, gives the document a new internal id through IdMapping, records any file reference in
 * the shared BinaryReferences dictionary, and lets ReadPlainDocumentProperties copy the other
 * columns into a serialized property bag. ExtractDocumentTypes decodes the base64 type column for
 * that step. A parent's internal id must already be in IdMapping when the row is read, or the
 * document is dropped.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    /// <summary>
    /// Holds no state of its own apart from the logger. Every change it makes goes to
    /// context.ChunkHierarchiesInfo, which outlives any single retry attempt.
    /// </summary>
    internal static class DocumentReader
    {
        /// <summary>
        /// Reads every document of the current chunk in one query and attaches each one, as a new
        /// destination row, under its root hierarchy. A document whose root or parent cannot be
        /// resolved is logged, dropped from AllHierarchyObjects and skipped. The whole read is
        /// retried as one unit: a retry keeps the documents that an earlier attempt added to their
        /// hierarchy, and reads the others anew over what that attempt left of them.
        /// </summary>
        public static async Task Read(ReadingContext context)
        {
            // Count() enumerates this sequence for the log message, and the same sequence is then
            // passed as the query parameter.
            IEnumerable<Guid> ids = context.ChunkHierarchiesInfo.GetObjectIds(null);
            using (Logger.StartNewActivity("DocumentReader.Read(ids.Count: {0})", ids.Count()))
            {
                // Each attempt opens its own connection and reader. Changes to hierarchyInfo are
                // not rolled back between attempts, so a rerun meets the rows, mappings and
                // removals left by the attempt before it.
                await TransactionExecutor.RunWithRetryAsync(async () =>
                {
                    using (var conn = new SqlConnection(context.ConnectionString))
                    {
                        await conn.OpenAsync(context.CancelToken);
                        var query = DocumentTable.Queries.LoadAllDataById;
                        var hierarchyInfo = context.ChunkHierarchiesInfo;
                        var parameters = query
                            .PrepareParameters()
                            .Add(_.p1, ids);
                        // The command factory binds every command to this attempt's connection and
                        // applies the timeout from the migration settings.
                        using (var reader = await query.ExecuteReaderAsync((sql) => new SqlCommand(sql, conn) { CommandTimeout = context.Context.Settings.SqlCommandTimeout }, parameters, context.CancelToken))
                        {
                            // Each record is one source document. The cancellation token is passed
                            // to every fetch, so a cancel can stop the loop between rows.
                            while (await reader.NextRecordAsync(context.CancelToken))
                            {
                                var id = reader.ReadGuid(DocumentTable.Columns.Id);
                                var parentId = reader.ReadGuid(DocumentTable.Columns.ParentId);
                                var rootId = reader.ReadGuid(DocumentTable.Columns.RootId);
                                // Roots is keyed by the source root id. Without a root there is no
                                // hierarchy to attach to, so the document is taken out of
                                // AllHierarchyObjects and later lookups there no longer find it.
                                if (!hierarchyInfo.Roots.TryGetValue(rootId, out var root))
                                {
                                    Logger.LogError("Broken hierarchy detected: no root found for document id = {0}.", id);
                                    hierarchyInfo.AllHierarchyObjects.Remove(id);
                                    continue;
                                }
                                // A document that an earlier attempt already added stays as it is.
                                if (root.Hierarchy.DocIdReferences != null && root.Hierarchy.DocIdReferences.ContainsKey(id))
                                    continue;

                                // The parent is searched only inside this document's own root.
                                var parent = root.FindHierarchyObject(parentId);
                                if (parent == null)
                                {
                                    Logger.LogError("Broken hierarchy detected: no parent found for document id = {0}.", id);
                                    hierarchyInfo.AllHierarchyObjects.Remove(id);
                                    continue;
                                }
                                // The row gets a fresh destination identity from the id provider
                                // and keeps the source id beside it.
                                var newDocRow = DestinationDocument.GetNewRow(context.IdProvider.GenerateDocumentIdentity(), id);
                                // The mapping is set before the parent lookup. A document that
                                // fails the next check still keeps its entry here, and a retry
                                // replaces the entry of a document that an earlier attempt left
                                // half read.
                                hierarchyInfo.IdMapping[id] = newDocRow.InternalId;
                                // The parent must have been mapped earlier, for example by an
                                // earlier reader or by an earlier row of this query. Otherwise the
                                // new row has no destination ParentId and is dropped.
                                if (hierarchyInfo.IdMapping.TryGetValue(parentId, out var newParentInternalId))
                                {
                                    newDocRow.ParentId = newParentInternalId;
                                }
                                else
                                {
                                    Logger.LogError("Broken hierarchy detected: no parent found for document id = {0}.", id);
                                    hierarchyInfo.AllHierarchyObjects.Remove(id);
                                    continue;
                                }
                                // This is the hierarchy object for the document itself, not its
                                // parent. Its Type is set here, before the text extensions below
                                // are read from it.
                                var repoDocument = root.FindHierarchyObject(id);
                                repoDocument.Type = ObjType.Document;
                                // FileId may be null, and only documents that carry a file get a
                                // BinaryRefs entry, keyed by the document's original id.
                                var fileId = reader.ReadNullableGuid(DocumentTable.Columns.FileId);
                                var binaryReferences = context.ChunkHierarchiesInfo.BinaryReferences;
                                if (fileId != null)
                                {
                                    // The dictionary is created lazily and written back to the
                                    // context, so that every document in the chunk adds to the
                                    // same instance. A retry replaces the entry that an earlier
                                    // attempt made for this document.
                                    binaryReferences = context.ChunkHierarchiesInfo.BinaryReferences = binaryReferences ?? new Dictionary<Guid, BinaryRefs>();
                                    binaryReferences[repoDocument.OriginalId] = new BinaryRefs() { Parent = repoDocument, Type = ObjType.Document, SourceId = fileId };
                                }

                                ReadPlainDocumentProperties(newDocRow, reader);
                                // BinaryReferences is passed by ref so the call can create or
                                // replace the dictionary on the context itself, in the same way
                                // the file branch above does.
                                newDocRow.TextExtensions = Utils.GetTextExtensionsAsBinaryAndCollectFileIds(repoDocument, ref context.ChunkHierarchiesInfo.BinaryReferences);
                                // DocumentsOrder holds ids as strings, so the Guid is compared in
                                // its ToString() form. If the id is missing, FindIndex gives -1
                                // and DocumentIndex becomes -1. If the parent has no order list,
                                // DocumentIndex is left untouched.
                                if (parent.DocumentsOrder != null)
                                {
                                    newDocRow.DocumentIndex = parent.DocumentsOrder.FindIndex((docId) => docId == id.ToString());
                                }
                                // The row is attached only after every column has been read. An
                                // exception part way through a row therefore leaves that
                                // document's mapping set but its row unattached.
                                root.Hierarchy.AddDocumentRow(newDocRow);
                            }
                        }
                    }
                },
                context.CancelToken);
            }
        }

        /// <summary>
        /// A single assembly-level logger is shared by all calls.
        /// </summary>
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// Reads the remaining columns of the current record into the row. The type name, id and
        /// version are stored both as row columns and inside the serialized property bag.
        /// </summary>
        private static void ReadPlainDocumentProperties(DestinationDocument.Row newDocRow, QueryDataReader reader)
        {

            // Every flag and text here comes straight from a column of the current record.
            // OnlineLearningOptions is stored as an integer and is cast to the API enum.
            var propertyBag = new DocumentPlainPropertiesData
            {
                DocumentType = new DocumentType
                {
                    Name = reader.ReadString(DocumentTable.Columns.TypeName),
                    Id = reader.ReadFixedString(DocumentTable.Columns.TypeId),
                    Version = reader.ReadDouble(DocumentTable.Columns.TypeVersion),
                    NameTemplate = reader.ReadString(DocumentTable.Columns.NameTemplate),
                },
                DisplayName = reader.ReadString(DocumentTable.Columns.DisplayName),
                Valid = reader.ReadBoolean(DocumentTable.Columns.Valid),
                ValidateAllPerformed = reader.ReadBoolean(DocumentTable.Columns.ValidationPerformed),
                Verified = reader.ReadBoolean(DocumentTable.Columns.Verified),
                ReviewValid = reader.ReadBoolean(DocumentTable.Columns.ReviewValid),
                ReviewForceValid = reader.ReadBoolean(DocumentTable.Columns.ReviewForceValid),
                ErrorDescription = reader.ReadString(DocumentTable.Columns.ErrorDescription),
                Rejected = reader.ReadBoolean(DocumentTable.Columns.Rejected),
                RejectionReason = reader.ReadString(DocumentTable.Columns.RejectionReason),
                SeparationProceeded = reader.ReadBoolean(DocumentTable.Columns.SeparationProceeded),
                ClassificationUnconfident = reader.ReadBoolean(DocumentTable.Columns.ClassificationUnconfident),
                OnlineLearningOptions = (Galtarix.CEBPM.DataLayer.Api.OnlineLearningOptions)reader.ReadInt(DocumentTable.Columns.OnlineLearningOptions),
                OnlineLearningComments = reader.ReadString(DocumentTable.Columns.OnlineLearningComments),
                ForceClassificationOnlineLearning = reader.ReadBoolean(DocumentTable.Columns.ForceClassificationOnlineLearning),
                ReviewForceValidReason = reader.ReadString(DocumentTable.Columns.ReviewForceValidReason),
                IsReclassified = reader.ReadBoolean(DocumentTable.Columns.IsReclassified),
                RejectedByFailure = reader.ReadBoolean(DocumentTable.Columns.RejectedByFailure),
                DocumentTypeVariantName = reader.ReadString(DocumentTable.Columns.DocumentTypeVariantName)

            };
            // These are copied into plain row columns as well as kept in the bag.
            newDocRow.TypeName = propertyBag.DocumentType.Name;
            newDocRow.TypeId = propertyBag.DocumentType.Id;
            newDocRow.TypeVersion = propertyBag.DocumentType.Version;
            newDocRow.CreatedAt = reader.ReadDateTime(DocumentTable.Columns.CreatedAt);
            newDocRow.LastAccessedAt = reader.ReadDateTime(DocumentTable.Columns.LastAccessedAt);
            // The DocumentTypes column holds a base64 serialized DocumentTypeHolder. A null or
            // empty column gives a default holder.
            var documentTypes = ExtractDocumentTypes(reader.ReadString(DocumentTable.Columns.DocumentTypes));
            var originalDocType = documentTypes.OriginalDocumentType;
            var typeBeforeRedirection = documentTypes.OriginalTypeBeforeRedirection;
            // The holder's values are copied into new model DocumentType instances. Unlike the
            // variant identity and the group info below, these two are copied with no null check.
            propertyBag.OriginalTypeBeforeRedirection = new DocumentType
            {
                Id = typeBeforeRedirection.Id,
                Name = typeBeforeRedirection.Name,
                NameTemplate = typeBeforeRedirection.NameTemplate,
                Version = typeBeforeRedirection.Version,
            };
            propertyBag.OriginalDocumentType = new DocumentType
            {
                Id = originalDocType.Id,
                Name = originalDocType.Name,
                NameTemplate = originalDocType.NameTemplate,
                Version = originalDocType.Version,
            };
            var docTypeVariantIdentity = documentTypes.DocumentTypeVariantIdentity;
            if (docTypeVariantIdentity != null)
            {
                propertyBag.DocumentTypeVariantIdentity = new Galtarix.CEBPM.DataLayer.Implementation.Model.DocumentTypeVariantIdentity
                {
                    Id = docTypeVariantIdentity.Id,
                    Version = docTypeVariantIdentity.Version
                };
            }
            // The change-tracking dictionaries are created only when the holder has entries. With
            // an empty source the bag properties keep their default.
            if (documentTypes.ActivityVariantValidityStates.Count > 0)
            {
                propertyBag.ActivityVariantValidityStates = new Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking.ChangeTrackingDictionary<string, bool>();
                foreach (var activityInfo in documentTypes.ActivityVariantValidityStates)
                {
                    propertyBag.ActivityVariantValidityStates.Add(activityInfo.Key, activityInfo.Value);
                }
            }
            if (documentTypes.ActivityVariantVerificationStates.Count > 0)
            {
                propertyBag.ActivityVariantVerificationStates = new Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking.ChangeTrackingDictionary<string, bool>();
                foreach (var activityInfo in documentTypes.ActivityVariantVerificationStates)
                {
                    propertyBag.ActivityVariantVerificationStates.Add(activityInfo.Key, activityInfo.Value);
                }
            }
            var originalDocGroup = documentTypes.DocumentGroupInfo;
            if (originalDocGroup != null)
            {
                propertyBag.DocumentGroupInfo = new Galtarix.CEBPM.DataLayer.Api.DocumentGroupInfo
                {
                    Version = originalDocGroup.Version,
                    Id = originalDocGroup.Id,
                    CategoryId = originalDocGroup.CategoryId,
                    CategoryName = originalDocGroup.CategoryName,
                    Name = originalDocGroup.Name
                };
            }

            // The classification column is converted into the bag's existing ClassificationResults
            // collection instead of a new one.
            Utils.ConvertClassificationResults(reader.ReadString(DocumentTable.Columns.ClassificationResults), propertyBag.ClassificationResults);

            // Serialization comes last. Any change made to the bag after this line would not reach
            // the row.
            newDocRow.PropertyBag = Utils.SerializeToBytes(propertyBag);
        }

        /// <summary>
        /// Returns a fresh default holder for null or empty input. Any other string is
        /// base64-decoded and deserialized into a new holder, and Convert.FromBase64String throws
        /// FormatException when the text is not valid base64.
        /// </summary>
        private static DocumentTypeHolder ExtractDocumentTypes(string serializedData)
        {
            if (string.IsNullOrEmpty(serializedData))
            {
                return new DocumentTypeHolder();
            }
            using (var bytes = new System.IO.MemoryStream(System.Convert.FromBase64String(serializedData)))
            {
                bytes.Seek(0, System.IO.SeekOrigin.Begin);
                return DocumentTypeSerializer.Deserialize(new DocumentTypeHolder { }, bytes);
            }
        }

    }
}
