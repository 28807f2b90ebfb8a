/*
 * Holds the data one migration chunk reads from a source repository and shapes it into destination
 * rows. RootHierarchyObject pairs a source folder and its descendants with the Hierarchy built for
 * them. Hierarchy collects folder, document and binary-data rows, keeping its lookup dictionaries
 * in step with its lists, and treats the first folder added as the root that later rows point at.
 * GetDataToWrite then hands those lists over as a read-only HierarchyToInsert.
 * ChunkHierarchiesInfo flattens a chunk's binary references into one id list, and ReadingContext
 * bundles the chunk, id provider and migration context that readers share.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    class RootHierarchyObject
    {
        public RepositoryObject Folder;
        public List<RepositoryObject> Descendants;
        public Hierarchy Hierarchy;

        /// <summary>
        /// Checks the folder itself first, then searches Descendants in order; returns null when
        /// neither matches.
        /// </summary>
        public RepositoryObject FindHierarchyObject(Guid id)
        {
            if (Folder.OriginalId == id)
                return Folder;

            return Descendants.Find(obj => obj.OriginalId == id);
        }
    }

    /// <summary>
    /// The rest of ChunkHierarchiesInfo, whose fields and GetObjectIds are in ChunkHierarchiesInfo.cs.
    /// </summary>
    partial class ChunkHierarchiesInfo
    {
        /// <summary>
        /// Returns null, not an empty list, when BinaryReferences is null. Otherwise it gathers,
        /// for each reference, its source id, then each page's source, text, extension and
        /// rendition ids, then the reference's own extension ids. Nothing is de-duplicated, so an
        /// id reachable from two places appears twice.
        /// </summary>
        public List<Guid> GetAllBinariesIds()
        {
            if (BinaryReferences == null)
                return null;

            List<Guid> ids = new List<Guid>();
            foreach (var binRef in BinaryReferences.Values)
            {
                if (binRef.SourceId.HasValue)
                    ids.Add(binRef.SourceId.Value);

                if (binRef.PagesBinaries != null)
                {
                    foreach (var pageRef in binRef.PagesBinaries.Values)
                    {
                        if (pageRef.SourceId.HasValue)
                            ids.Add(pageRef.SourceId.Value);

                        if (pageRef.TextDataId.HasValue)
                            ids.Add(pageRef.TextDataId.Value);

                        if (pageRef.BinaryExtensions != null)
                        {
                            foreach (var guid in pageRef.BinaryExtensions.Values)
                                ids.Add(guid);
                        }

                        if (pageRef.Renditions != null)
                        {
                            foreach (var guid in pageRef.Renditions.Values)
                                ids.Add(guid);
                        }
                    }
                }

                if (binRef.BinaryExtensions != null)
                {
                    foreach (var guid in binRef.BinaryExtensions.Values)
                        ids.Add(guid);
                }
            }

            return ids;
        }
    }

    class ReadingContext
    {
        public ChunkHierarchiesInfo ChunkHierarchiesInfo { get; set; }
        public MigrationChunk MigrationChunk { get; set; }
        public IdentityProvider IdProvider { get; set; }
        public MigrationContext Context { get; set; }
        /// <summary>
        /// Both shortcuts read through Context, so Context must be set before either is used.
        /// </summary>
        public string ConnectionString => Context.ConnString;
        public System.Threading.CancellationToken CancelToken => Context.CancelToken;
    }



    /// <summary>
    /// Defines model for data to be migrated. This data is to be sent as is to destination database
    /// </summary>
    class Hierarchy
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger<Hierarchy>();

        public List<DestinationFolder.Row> Folders { get; set; }

        public List<DestinationFolderHierarchy.Row> FolderHierarchy { get; set; }

        public List<DestinationDocument.Row> Documents { get; set; }

        public List<DestinationBinaryData.Row> BinaryDataObjects { get; set; }

        public Dictionary<Guid, DestinationDocument.Row> DocIdReferences { get; set; }

        public Dictionary<long, DestinationFolder.Row> FolderRefById { get; set; }

        public Dictionary<Guid, DestinationFolder.Row> FolderRefByOrigId { get; set; }

        /// <summary>
        /// The first folder added is the root; this is null while Folders is null and throws if
        /// Folders is an empty list.
        /// </summary>
        public DestinationFolder.Row RootFolderEntry => Folders?[0];

        /// <summary>
        /// The root folder must already be added, since RootId is taken from RootFolderEntry; a
        /// document added before any folder fails there.
        /// </summary>
        public void AddDocumentRow(DestinationDocument.Row row)
        {
            if (Documents == null)
                Documents = new List<DestinationDocument.Row>();

            if (DocIdReferences == null)
                DocIdReferences = new Dictionary<Guid, DestinationDocument.Row>();

            Documents.Add(row);
            // A duplicate document Id throws here, after the row has already been appended to
            // Documents.
            DocIdReferences.Add(row.Id, row);
            row.RootId = RootFolderEntry.InternalId;
        }

        public void AddFolderRow(DestinationFolder.Row row)
        {
            if (Folders == null)
                Folders = new List<DestinationFolder.Row>();

            if (FolderRefById == null)
                FolderRefById = new Dictionary<long, DestinationFolder.Row>();

            if (FolderRefByOrigId == null)
                FolderRefByOrigId = new Dictionary<Guid, DestinationFolder.Row>();

            // The row goes into the list before the dictionaries, and a duplicate InternalId or Id
            // throws after it has been appended.
            Folders.Add(row);
            FolderRefById.Add(row.InternalId, row);
            FolderRefByOrigId.Add(row.Id, row);
            // Because the row was just appended, the first folder finds itself as root and gets
            // RootId 0. For example, a root with InternalId 5 gets 0, and a later folder with
            // InternalId 9 gets 5.
            row.RootId = RootFolderEntry.InternalId == row.InternalId ? 0 : RootFolderEntry.InternalId;
        }

        public void AddBinaryRow(DestinationBinaryData.Row row)
        {
            if (BinaryDataObjects == null)
                BinaryDataObjects = new List<DestinationBinaryData.Row>();

            // Scans every stored row, so a second row with the same ContentReference throws
            // instead of being added.
            if (BinaryDataObjects.Any(r => r.ContentReference == row.ContentReference))
                throw new InvalidOperationException();

            BinaryDataObjects.Add(row);
        }

        public HierarchyToInsert GetDataToWrite()
        {
            // The struct holds these same list instances rather than copies, so rows added to the
            // Hierarchy afterwards show through it, and lists never created stay null.
            return new HierarchyToInsert(Folders, FolderHierarchy, Documents, BinaryDataObjects);
        }
    }

    readonly struct HierarchyToInsert
    {
        public HierarchyToInsert(
            IReadOnlyList<DestinationFolder.Row> folders,
            IReadOnlyList<DestinationFolderHierarchy.Row> folderHierarchy,
            IReadOnlyList<DestinationDocument.Row> documents,
            IReadOnlyList<DestinationBinaryData.Row> binaryDataObjects)
        {
            Folders = folders;
            FolderHierarchy = folderHierarchy;
            Documents = documents;
            BinaryDataObjects = binaryDataObjects;
        }

        public IReadOnlyList<DestinationFolder.Row> Folders { get; }

        public IReadOnlyList<DestinationFolderHierarchy.Row> FolderHierarchy { get; }

        public IReadOnlyList<DestinationDocument.Row> Documents { get; }

        public IReadOnlyList<DestinationBinaryData.Row> BinaryDataObjects { get; }
    }

    class MigrationChunk
    {
        public List<Hierarchy> Hierarchies { get; set; }
        public IEnumerable<Guid> RootIds { get; set; }
    }
}
