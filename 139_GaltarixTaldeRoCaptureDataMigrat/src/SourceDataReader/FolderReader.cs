/*
 * Loads source folder records for every id in the chunk with one query inside a retried
 * transaction, and attaches each record to the destination hierarchy of its root. Roots,
 * AllHierarchyObjects and IdMapping must already be filled, as HierarchyReader does before calling
 * Read. A root record reuses the root row created earlier. Any other record gets or creates
 * destination rows for itself and its parent, records new internal ids in IdMapping, and links
 * child to parent. A record whose root is not in the chunk is reported as broken and dropped. Each
 * kept record's plain columns, status flags and text extensions are copied into the destination
 * row.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    internal static class FolderReader
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        public static async Task Read(ReadingContext context)
        {
            using (Logger.StartNewActivity("FolderReader.Read()"))
            {
                await TransactionExecutor.RunWithRetryAsync(async () =>
                {
                    using (var conn = new SqlConnection(context.ConnectionString))
                    {
                        await conn.OpenAsync(context.CancelToken);
                        // Called without a type, so roots and descendants of every kind are
                        // queried, and only the records the query returns are processed below.
                        var folderIds = context.ChunkHierarchiesInfo.GetObjectIds();

                        var query = FolderTable.Queries.LoadFoldersById;
                        var hierarchyInfo = context.ChunkHierarchiesInfo;
                        var parameters = query.PrepareParameters().Add(_.p1, folderIds);

                        using (var reader = await query.ExecuteReaderAsync(sql => new SqlCommand(sql, conn)
                        {
                            CommandTimeout = context.Context.Settings.SqlCommandTimeout
                        }, parameters, context.CancelToken))
                        {
                            while (await reader.NextRecordAsync(context.CancelToken))
                            {
                                var id = reader.ReadGuid(FolderTable.Columns.Id);
                                var parentId = reader.ReadGuid(FolderTable.Columns.ParentId);
                                var rootId = reader.ReadGuid(FolderTable.Columns.RootId);

                                // An empty parent id marks a root folder, and its own id then
                                // serves as its root id, whatever the RootId column held.
                                var isRoot = parentId == Guid.Empty;
                                rootId = isRoot ? id : rootId;

                                // The record is added to BrokenHierarchies and removed from
                                // AllHierarchyObjects, so later GetObjectIds calls no longer
                                // return it.
                                if (hierarchyInfo.Roots.TryGetValue(rootId, out RootHierarchyObject rootHierarchy) == false)
                                {
                                    //This can happen when a folder was deleted already in Repo - CZ-211334
                                    context.Context.BrokenHierarchies.Add(id.ToString());
                                    hierarchyInfo.AllHierarchyObjects.Remove(id);
                                    continue;
                                }

                                DestinationFolder.Row folderRow;
                                if (isRoot)
                                {
                                    // The row for a root was created in CreateMigrationChunk and
                                    // is only filled in here.
                                    folderRow = rootHierarchy.Hierarchy.RootFolderEntry;
                                }
                                else
                                {
                                    // An earlier record may already have created this row as its
                                    // parent placeholder. Reusing it keeps one row per source id,
                                    // and IdMapping.Add would throw on a second entry for the same
                                    // id.
                                    if (rootHierarchy.Hierarchy.FolderRefByOrigId.TryGetValue(id, out folderRow) == false)
                                    {
                                        folderRow = DestinationFolder.GetNewRow(context.IdProvider.GenerateFolderIdentity(), id);
                                        hierarchyInfo.IdMapping.Add(id, folderRow.InternalId);
                                        rootHierarchy.Hierarchy.AddFolderRow(folderRow);
                                    }

                                    // Record order is not assumed. If child C arrives before its
                                    // parent P, a row for P is created here with a new internal
                                    // id. When P's own record comes, the lookup above finds that
                                    // row, fills it, and links it to P's parent.
                                    if (rootHierarchy.Hierarchy.FolderRefByOrigId.TryGetValue(parentId, out var folderRow2) == false)
                                    {
                                        folderRow2 = DestinationFolder.GetNewRow(context.IdProvider.GenerateFolderIdentity(), parentId);
                                        hierarchyInfo.IdMapping.Add(parentId, folderRow2.InternalId);
                                        rootHierarchy.Hierarchy.AddFolderRow(folderRow2);
                                    }

                                    // Links use destination internal ids, not source Guids.
                                    // ProduceObjectHierarchyRows later walks these ParentId links.
                                    folderRow.ParentId = folderRow2.InternalId;
                                }

                                var hierarchyObj = rootHierarchy.FindHierarchyObject(id);
                                // Roots are created with Type Document in CreateMigrationChunk and
                                // descendants default to Folder. A folder record sets Folder in
                                // both cases.
                                hierarchyObj.Type = ObjType.Folder;

                                // folder specific properties
                                ReadPlainFolderProperties(hierarchyObj, folderRow, reader, ref context.ChunkHierarchiesInfo.BinaryReferences);
                            }
                        }
                    }
                }, context.CancelToken);
            }
        }

        /// <summary>
        /// Copies one folder record's columns into the destination row. Everything meant for the
        /// property bag is gathered into a FolderPlainPropertiesData and stored as bytes at the
        /// end.
        /// </summary>
        private static void ReadPlainFolderProperties(RepositoryObject folderObj, DestinationFolder.Row folderRow, QueryDataReader reader, ref Dictionary<Guid, BinaryRefs> binaryReferences)
        {
            folderRow.Version = reader.ReadInt(FolderTable.Columns.Version);

            var propertyBag = new FolderPlainPropertiesData
            {
                Description = reader.ReadString(FolderTable.Columns.Description),
                DisplayName = reader.ReadString(FolderTable.Columns.DisplayName),
                NamingCustomText = reader.ReadString(FolderTable.Columns.NamingCustomText),
                Valid = reader.ReadBoolean(FolderTable.Columns.Valid),
                ValidateAllPerformed = reader.ReadBoolean(FolderTable.Columns.ValidationPerformed),
                Verified = reader.ReadBoolean(FolderTable.Columns.Verified),
                ReviewValid = reader.ReadBoolean(FolderTable.Columns.ReviewValid),
                ReviewForceValid = reader.ReadBoolean(FolderTable.Columns.ReviewForceValid),
                ErrorDescription = reader.ReadString(FolderTable.Columns.ErrorDescription),
                FolderType = new FolderType()
                {
                    Id = reader.ReadString(FolderTable.Columns.TypeId),
                    Name = reader.ReadString(FolderTable.Columns.TypeName),
                    NameTemplate = reader.ReadString(FolderTable.Columns.NameTemplate),
                    Version = reader.ReadDouble(FolderTable.Columns.TypeVersion)

                },
                Tag = reader.ReadInt(FolderTable.Columns.Tag)
            };

            folderRow.CreatedAt = reader.ReadDateTime(FolderTable.Columns.CreatedAt);
            folderRow.CreatedBy = reader.ReadString(FolderTable.Columns.CreatedBy);
            folderRow.LastAccessedAt = reader.ReadDateTime(FolderTable.Columns.LastAccessedAt);
            folderRow.FolderTypeXml = reader.ReadString(FolderTable.Columns.FolderXmlType);

            string documentsOrder = reader.ReadString(FolderTable.Columns.DocumentsOrder);
            // The stored order is parsed only when the column is non-empty. Otherwise the object
            // keeps its initial empty list.
            if (!string.IsNullOrEmpty(documentsOrder))
            {
                folderObj.DocumentsOrder = new List<string>(CollectionOrderHelper.GetDatabaseStringIds(documentsOrder));
            }

            string sProperties = reader.ReadString(FolderTable.Columns.PropertyBag);
            // The status dictionaries are filled only when a serialized bag exists. With an empty
            // column they are not assigned here.
            if (!string.IsNullOrEmpty(sProperties))
            {
                PropertyBag properties = PropertyBag.Deserialize(sProperties);

                //save folder status
                propertyBag.ActivityVariantValidityStates = new ChangeTrackingDictionary<string, bool>();
                propertyBag.ActivityVariantVerificationStates = new ChangeTrackingDictionary<string, bool>();

                // Entries are copied one by one from the deserialized bag into fresh
                // change-tracking dictionaries rather than sharing its collections.
                foreach (var item in properties.ActivityVariantValidityStates)
                {
                    propertyBag.ActivityVariantValidityStates.Add(item);
                }

                foreach (var item in properties.ActivityVariantVerificationStates)
                {
                    propertyBag.ActivityVariantVerificationStates.Add(item);
                }
            }

            // binaryReferences is passed by ref so the helper works on the chunk-wide dictionary
            // while it builds this folder's text extensions.
            propertyBag.TextExtensions = Utils.GetTextExtensionsAndCollectFileIds(folderObj, ref binaryReferences);

            // Serialization must come after every assignment to propertyBag above. The row holds
            // only the resulting bytes, so later changes to propertyBag would not reach it.
            folderRow.PropertyBag = Utils.SerializeToBytes(propertyBag);
            folderRow.FolderIndex = reader.ReadInt(FolderTable.Columns.ObjectIndex);
        }
    }
}
