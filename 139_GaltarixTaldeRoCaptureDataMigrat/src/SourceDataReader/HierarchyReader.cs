/*
 * Reads a chunk of root folders and everything below them from the source database into
 * destination hierarchies. The steps run in order: first one Hierarchy and root row are created
 * per root id, then descendant ids are loaded. After that the extension, folder, document, field,
 * page and binary readers run against one shared ReadingContext. Its ChunkHierarchiesInfo must
 * hold the roots and descendants before the readers run. Ancestor rows are built only after
 * FolderReader has set parent links. Finally the lookup tables are released, a full collection
 * with large-object-heap compaction runs, and the data to write is returned per hierarchy.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Linq;
using System.Runtime;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    internal static class HierarchyReader
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// Each async step is awaited synchronously with GetAwaiter().GetResult(), so the steps
        /// never overlap and a failing step throws its original exception rather than an
        /// AggregateException.
        /// </summary>
        public static HierarchyToInsert[] ReadHierarchies(MigrationContext context, IdentityProvider identityProvider, IReadOnlyCollection<Guid> rootFolderIds)
        {
            PerformanceCounters.Instance.BeginMigration();

            int rootFolderIdsCount = rootFolderIds.Count;
            using (Logger.StartNewActivity($"HierarchyReader.ReadHierarchies (rootFolderIds.Count {{0}})", rootFolderIdsCount))
            using (new TimeMeasureWriter(PerformanceCounters.Instance.HierarchyReadTime))
            {
                // The two dictionaries are sized for the roots alone and grow as descendants are
                // added. IdMapping is assigned in CreateMigrationChunk.
                var readingContext = new ReadingContext
                {
                    ChunkHierarchiesInfo = new ChunkHierarchiesInfo
                    {
                        Roots = new Dictionary<Guid, RootHierarchyObject>(rootFolderIdsCount),
                        AllHierarchyObjects = new Dictionary<Guid, RootHierarchyObject>(rootFolderIdsCount),
                    },
                    IdProvider = identityProvider,
                    Context = context
                };

                var sw = Stopwatch.StartNew();

                //This is a top-level structure which stores all required migration DB destination DS objects
                readingContext.MigrationChunk = CreateMigrationChunk(identityProvider, rootFolderIds, readingContext.ChunkHierarchiesInfo);

                //Execute required SQL queries and store data in a common Context
                ReadRootFullHierarchyIds(readingContext, rootFolderIds).GetAwaiter().GetResult();
                // The page-to-extensions map returned here is held until PageReader runs.
                var pageIdToPageExtensionsMap = ExtensionReader.Read(readingContext);

                using (var tm = new TimeMeasureWriter($"Time of {rootFolderIds.Count} folder folders reading : "))
                {
                    // Must run before ProduceObjectHierarchyRows, because this is where non-root
                    // rows get their ParentId links.
                    FolderReader.Read(readingContext).GetAwaiter().GetResult();
                }

                using (var tm = new TimeMeasureWriter($"Time of {rootFolderIds.Count} folder documents reading : "))
                {
                    DocumentReader.Read(readingContext).GetAwaiter().GetResult();
                }

                using (var tm = new TimeMeasureWriter($"Time of {rootFolderIds.Count} folder fields reading : "))
                {
                    FieldReader.Read(readingContext);                    
                }
                // Runs after folder, document and field reading and before pages and binaries,
                // once every folder row and its parent link exist.
                ProduceObjectHierarchyRows(readingContext);

                // Split Pages reading in 2 parts:

                // Firstly read page based data and collect Guids of all external binaries(not from out and in tables).
                // Binary extensions are not added to readingContext.ChunkHierarchiesInfo.BinaryReferences.
                // FileRef is added to readingContext.ChunkHierarchiesInfo.FilesReferences.
                // And read extenstion bundled by Page[out] rows (row - BPM_ExtensionBundle_Out).
                using (var tm = new TimeMeasureWriter($"Time of {rootFolderIds.Count} folder pages reading : "))
                {
                    PageReader.Read(readingContext, pageIdToPageExtensionsMap).GetAwaiter().GetResult();
                }

                // From BPM_BinaryData read pht list of single binary objects(doesn't belongs to the documents and doesn't added via add mothod to IStreamObject)
                // FileRef is added to readingContext.ChunkHierarchiesInfo.BinaryReferences with Id and OwnerId.
                // Also read file stream for external binaries without GUID in its names
                // using file services, previously was collected in ProjectContext.ProjectSettings.Settings.ExternalBinaryNames
                using (var tm = new TimeMeasureWriter($"Time of {rootFolderIds.Count} folder binaries reading : "))
                {
                    BinaryDataReader.Read(readingContext).GetAwaiter().GetResult();
                }

                // CreateMigrationChunk adds one Hierarchy per root id, so this equals the number
                // of roots requested.
                int insertItemsCount = readingContext.MigrationChunk.Hierarchies.Count;
                context.Progress.LogReadHierarchies(insertItemsCount, sw.Elapsed);

                // Only the lookup tables are released, while MigrationChunk is still needed for
                // the return value.
                readingContext.ChunkHierarchiesInfo?.AllHierarchyObjects.Clear();
                readingContext.ChunkHierarchiesInfo?.Roots.Clear();
                readingContext.ChunkHierarchiesInfo = null;

                // CompactOnce applies to the next blocking full collection, which GC.Collect(2)
                // triggers. The runtime then resets the mode to Default.
                GCSettings.LargeObjectHeapCompactionMode = GCLargeObjectHeapCompactionMode.CompactOnce;
                GC.Collect(2);

                return readingContext.MigrationChunk.Hierarchies.Select(h => h.GetDataToWrite()).ToArray();
            }
        }

        /// <summary>
        /// For each root id, creates a Hierarchy holding a root folder row with a fresh identity.
        /// It maps the source id to that internal id and registers the same root entry in both
        /// Roots and AllHierarchyObjects. A repeated root id makes Dictionary.Add throw. IdMapping
        /// is replaced with a new dictionary on every call.
        /// </summary>
        private static MigrationChunk CreateMigrationChunk(IdentityProvider idProvider, IReadOnlyCollection<Guid> rootFolderIds, ChunkHierarchiesInfo chunkHierarchiesInfo)
        {
            var rootCount = rootFolderIds.Count;
            using (Logger.StartNewActivity($"HierarchyReader.CreateMigrationChunk (rootFolderIds.Count {{0}})", rootCount))
            {
                var migrationChunk = new MigrationChunk
                {
                    Hierarchies = new List<Hierarchy>(rootCount),
                    RootIds = rootFolderIds
                };

                chunkHierarchiesInfo.IdMapping = new Dictionary<Guid, long>();

                foreach (var rootId in rootFolderIds)
                {
                    var hierarchy = new Hierarchy();
                    var rootFolderRow = DestinationFolder.GetNewRow(idProvider.GenerateFolderIdentity(), rootId);
                    chunkHierarchiesInfo.IdMapping.Add(rootId, rootFolderRow.InternalId);
                    hierarchy.AddFolderRow(rootFolderRow);
                    migrationChunk.Hierarchies.Add(hierarchy);

                    var hierarchyHierarchyObj = new RootHierarchyObject
                    {
                        Folder = new RepositoryObject
                        {
                            OriginalId = rootId,
                            Extensions = new List<Extension>(),
                            Type = ObjType.Document
                        },
                        Descendants = new List<RepositoryObject>(),
                        Hierarchy = hierarchy
                    };
                    chunkHierarchiesInfo.Roots.Add(rootId, hierarchyHierarchyObj);

                    chunkHierarchiesInfo.AllHierarchyObjects.Add(rootId, hierarchyHierarchyObj);
                }

                return migrationChunk;
            }
        }


        /// <summary>
        /// Reads parent/child id pairs for the given roots. A pair is accepted only when its parent
        /// is one of the chunk's roots. Each accepted child becomes a Folder-typed descendant of
        /// that root and is mapped to the root entry, so later readers can find a child's hierarchy
        /// from its id.
        /// </summary>
        private static async Task ReadRootFullHierarchyIds(ReadingContext context, IReadOnlyCollection<Guid> rootFolderIds)
        {
            using (Logger.StartNewActivity($"HierarchyReader.ReadRootFullHierarchyIds (rootFolderIds.Count {{0}})", rootFolderIds.Count))
            {
                await TransactionExecutor.RunWithRetryAsync(async () =>
                {
                    var query = ObjectHierarchyTable.Queries.GetDescendantsByParentId;
                    var hierarchy = context.ChunkHierarchiesInfo;
                    var parameters = query.PrepareParameters().Add(_.p1, rootFolderIds);

                    using (var conn = new SqlConnection(context.ConnectionString))
                    {
                        await conn.OpenAsync(context.CancelToken);

                        using (var reader = await query.ExecuteReaderAsync(sql => new SqlCommand(sql, conn)
                        {
                            CommandTimeout = context.Context.Settings.SqlCommandTimeout
                        }, parameters, context.CancelToken))
                        {
                            // Counts only pairs that were accepted, not ones skipped as broken or
                            // duplicate.
                            int objCount = 0;
                            while (await reader.NextRecordAsync(context.CancelToken))
                            {
                                var parentId = reader.ReadGuid(ObjectHierarchyTable.Columns.ParentId);
                                var childId = reader.ReadGuid(ObjectHierarchyTable.Columns.ChildId);

                                if (hierarchy.Roots.TryGetValue(parentId, out RootHierarchyObject rootRow) == false)
                                {
                                    Logger.LogError("Broken hierarchy detected: no root folder found for: Parent id ={0}, Child id = {1}", parentId, childId);
                                    continue;
                                }

                                // A child already mapped, whether a root or an earlier child,
                                // marks the whole root as broken. The duplicate pair is skipped,
                                // and the root's other descendants are still kept.
                                if (hierarchy.AllHierarchyObjects.ContainsKey(childId))
                                {
                                    // duplication detected 
                                    // online Docs (FilterId) broken after upgrade 3.4 to 3.5 caused by dup rows in BPM_ObjectHierarchy
                                    // FilterId migrated to FilterDocId (is a reference to docId) so here's broken id already flattened we need to raise an error

                                    context.Context.BrokenHierarchies.Add(rootRow.Folder.OriginalId.ToString("D"));
                                    continue;
                                }

                                rootRow.Descendants.Add(new RepositoryObject
                                {
                                    OriginalId = childId,
                                    Extensions = new List<Extension>(),
                                    Type = ObjType.Folder
                                });
                                hierarchy.AllHierarchyObjects.Add(childId, rootRow);
                                // parentId is always a root at this point, so this writes the same
                                // entry CreateMigrationChunk stored.
                                hierarchy.AllHierarchyObjects[parentId] = rootRow;

                                objCount++;
                            }

                            Logger.LogInfo("{0} objects read.", objCount);
                        }
                    }
                }, context.CancelToken);
            }
        }

        /// <summary>
        /// For every folder row, walks ParentId links upward and emits one (ancestor, folder) pair
        /// per ancestor, giving each folder's full ancestry without self pairs. With R above A
        /// above B, B yields (A,B) and (R,B), A yields (R,A), and R yields none, for three rows in
        /// all.
        /// </summary>
        private static void ProduceObjectHierarchyRows(ReadingContext context)
        {
            using (Logger.StartNewActivity("HierarchyReader.ProduceObjectHierarchyRows()"))
            {
                foreach (var hierarchy in context.MigrationChunk.Hierarchies)
                {
                    // can be more items than necessary, but we can't assume how many nested folders we have
                    var relationsList = new List<(long parentInternalId, long childInternalId)>();

                    foreach (var childRow in hierarchy.Folders)
                    {
                        var currentParentFolderRow = childRow;
                        while (true)
                        {
                            // A row whose ParentId is zero or negative ends the walk, which is how
                            // the chain stops at the top.
                            if (currentParentFolderRow.ParentId <= 0)
                            {
                                // no more ObjectHierarchy records
                                break;
                            }

                            // Each step looks up the parent's row by internal id, so every
                            // ParentId set by FolderReader must name a row in this hierarchy.
                            var parentFolderRow = hierarchy.FolderRefById[currentParentFolderRow.ParentId];
                            relationsList.Add((parentFolderRow.InternalId, childRow.InternalId));

                            currentParentFolderRow = parentFolderRow;
                        }
                    }

                    // Sized to the exact pair count before the pairs are converted to destination
                    // rows.
                    hierarchy.FolderHierarchy = new List<DestinationFolderHierarchy.Row>(relationsList.Count);
                    hierarchy.FolderHierarchy.AddRange(relationsList.Select(o =>
                                                                            new DestinationFolderHierarchy.Row
                                                                            {
                                                                                ParentId = o.parentInternalId,
                                                                                ChildId = o.childInternalId
                                                                            }));
                }
            }
        }
    }
}
