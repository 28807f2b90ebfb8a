/*
 * Loads the binary-file rows referenced by the current chunk of hierarchies and records them on
 * the destination folder and document rows that own them. Read fetches every referenced row in one
 * query, keyed by file id, then walks each binary reference, finds the object that owns it and
 * sends it to the folder or the document handler. The handlers look up each referenced row, pass
 * it through ProcessBinaryRow to get a destination id and a registration with the hierarchy, and
 * store the collected references, serialized to bytes, in the owner's BinaryObjects. A static weak
 * table, shared by all calls, remembers which row instances have already been given an id.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.CEBPM.DataLayer.Implementation.Model.Atoms;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;
using DataLayerDb = Galtarix.CEBPM.DataLayer.Implementation.Database;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
	internal static class BinaryDataReader
	{

		internal static async Task Read(ReadingContext context)
		{
			var ids = context.ChunkHierarchiesInfo.GetAllBinariesIds();

			// A null id list ends the read before any query runs, so no owner row gets
			// BinaryObjects set.
			if (ids == null)
				// There are no binary data in hierarchy chunk
				return;

			// The connection and the result dictionary are created inside the retried delegate, so
			// each attempt starts with a fresh connection and an empty dictionary.
			var binariesRows = await Galtarix.CEBPM.DataLayer.Implementation.DAL.TransactionExecutor.RunWithRetryAsync(
				async () =>
				{
					using (var conn = new SqlConnection(context.ConnectionString))
					{
						await conn.OpenAsync(context.CancelToken);
						var query = BinaryDataTable.Queries.SelectAllDataById;
						var parameters = query.PrepareParameters().Add(_.p1, ids);
						var binRows = new Dictionary<Guid, DestinationBinaryData.Row>();
						using (var reader = await query
								.ExecuteReaderAsync(sql => new SqlCommand(sql, conn) { CommandTimeout = context.Context.Settings.SqlCommandTimeout }, parameters, context.CancelToken))
						{
							while (await reader.NextRecordAsync(context.CancelToken))
							{
								Guid id = reader.ReadGuid(BinaryDataTable.Columns.FileId);
								DestinationBinaryData.Row row = ReadProperties(reader);
								// Dictionary.Add throws if two records carry the same FileId.
								binRows.Add(id, row);
							}
						}

						return binRows;
					}
				}, context.CancelToken);

			if (context.ChunkHierarchiesInfo.BinaryReferences != null)
			{
				foreach (var binaryRef in context.ChunkHierarchiesInfo.BinaryReferences)
				{
					// The reference key identifies the owning object. Its entry supplies both the
					// hierarchy that holds it and the object itself.
					var fhEntry = context.ChunkHierarchiesInfo.AllHierarchyObjects[binaryRef.Key];

					var currentHierarchy = fhEntry.Hierarchy;
					var parent = fhEntry.FindHierarchyObject(binaryRef.Key);

					// The two type checks are independent, and an owner that is neither a folder
					// nor a document is skipped.
					if (parent.Type == ObjType.Folder)
					{
						ProcessFolderRefs(context.IdProvider, binaryRef, currentHierarchy, parent, binariesRows);
					}

					if (parent.Type == ObjType.Document)
					{
						ProcessDocRefs(context.IdProvider, binaryRef, currentHierarchy, parent, binariesRows);
					}
				}
			}
			else
			{
				Logger.LogInfo("Chunk of hierarchies does not have any binaries attached.");
			}
		}

		private static void ProcessFolderRefs(IdentityProvider idProvider, KeyValuePair<Guid, BinaryRefs> binaryRef, Hierarchy currentHierarchy, RepositoryObject parent, Dictionary<Guid, DestinationBinaryData.Row> binariesRows)
		{
			var refs = binaryRef.Value;
			// The destination row is found by the owner's original id and is changed in place.
			var folDestinationRow = currentHierarchy.FolderRefByOrigId[parent.OriginalId];
			var folderReferences = new FolderBinaryReferences();
			foreach (var extensionRef in refs.BinaryExtensions)
			{
				// Every referenced file id must be in binariesRows. Otherwise the dictionary
				// indexer throws.
				var fileRow = binariesRows[extensionRef.Value];
				var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
				folderReferences.BinaryExtensions.Add(extensionRef.Key, fileReference);
			}
			// The serialized references replace any earlier BinaryObjects value on the row.
			folDestinationRow.BinaryObjects = Utils.SerializeToBytes(folderReferences);
		}

		private static void ProcessDocRefs(IdentityProvider idProvider, KeyValuePair<Guid, BinaryRefs> binaryRef, Hierarchy currentHierarchy, RepositoryObject parent, Dictionary<Guid, DestinationBinaryData.Row> binariesRows)
		{
			var refs = binaryRef.Value;
			var docDestinationRow = currentHierarchy.DocIdReferences[parent.OriginalId];
			var docReferences = new DocumentBinaryReferences();

			if (refs.BinaryExtensions != null)
			{
				foreach (var extensionRef in refs.BinaryExtensions)
				{
					var fileRow = binariesRows[extensionRef.Value];
					var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
					docReferences.BinaryExtensions.Add(extensionRef.Key, fileReference);
				}
			}

			// A null SourceId means the document has no source file, and SourceFile is left unset.
			if (refs.SourceId != null)
			{
				var fileRow = binariesRows[refs.SourceId.Value];
				var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
				docReferences.SourceFile = fileReference;
			}

			if (refs.PagesBinaries != null)
			{
				// Each page builds its own reference set, which is stored under the page key's
				// string form.
				foreach (var pageRefId in refs.PagesBinaries.Keys)
				{
					var pageReferences = new PageBinaryReferences();
					PageBinaryRefs pageRefs = refs.PagesBinaries[pageRefId];
					if (pageRefs.SourceId != null)
					{
						var fileRow = binariesRows[pageRefs.SourceId.Value];
						var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
						pageReferences.SourceFile = fileReference;
					}

					if (pageRefs.TextDataId != null)
					{
						var fileRow = binariesRows[pageRefs.TextDataId.Value];
						var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
						pageReferences.TextLines = fileReference;
					}

					if (pageRefs.BinaryExtensions != null)
					{
						foreach (var extensionRef in pageRefs.BinaryExtensions)
						{
							var fileRow = binariesRows[extensionRef.Value];
							var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
							pageReferences.BinaryExtensions.Add(extensionRef.Key, fileReference);
						}
					}

					if (pageRefs.Renditions != null)
					{
						foreach (var extensionRef in pageRefs.Renditions)
						{
							var fileRow = binariesRows[extensionRef.Value];
							var fileReference = ProcessBinaryRow(idProvider, currentHierarchy, fileRow);
							pageReferences.Renditions.Add(extensionRef.Key, fileReference);
						}
					}

					docReferences.PageBinaries.Add(pageRefId.ToString(), pageReferences);
				}
			}

			docDestinationRow.BinaryObjects = Utils.SerializeToBytes(docReferences);
		}

		/// <summary>
		/// Gives the row a new id and registers it with the hierarchy. A file referenced twice keeps
		/// the id it got first and is registered only once.
		/// </summary>
		private static BinaryData ProcessBinaryRow(IdentityProvider idProvider, Hierarchy hierarchy, DestinationBinaryData.Row sourceBinary)
		{
			// binariesRows returns the same row instance for a repeated file id. For example, if
			// two pages share one text file, the first call assigns an id and registers the row,
			// and the second finds it here and keeps that id. Without this check, the id would be
			// overwritten and the row registered twice.
			if (!ProcessedRows.TryGetValue(sourceBinary, out object processed))
			{
				sourceBinary.Id = idProvider.GenerateBinaryDataIdentity();
				hierarchy.AddBinaryRow(sourceBinary);
				ProcessedRows.Add(sourceBinary, new object());
			}
			// The conversion runs on every call, so each reference gets its own BinaryData object
			// carrying the shared id.
			return ConvertRowToBinaryObj(sourceBinary);
		}

		private static BinaryData ConvertRowToBinaryObj(DestinationBinaryData.Row sourceBinary)
		{
			// Migrated binaries are always marked as neither deleted nor orphaned.
			return new BinaryData
			{
				InternalId = new Galtarix.CEBPM.DataLayer.Api.InternalId(sourceBinary.Id),
				Length = sourceBinary.Length,
				ContentReference = sourceBinary.ContentReference,
				ContentSource = BinaryContentSource.CreateFromValue(sourceBinary.ContentSource),
				IsDeleted = false,
				IsOrphan = false,
				MimeType = sourceBinary.MimeType
			};
		}

		private static DestinationBinaryData.Row ReadProperties(QueryDataReader reader)
		{
			DestinationBinaryData.Row row = DestinationBinaryData.GetNewRow();
			row.MimeType = reader.ReadString(BinaryDataTable.Columns.MimeType);
			// A null path selects the SQL-stored branch further down.
			string path = reader.ReadString(BinaryDataTable.Columns.Path); // could be null
			row.SessionId = reader.ReadString(BinaryDataTable.Columns.SessionId);
			row.Length = reader.ReadLong(BinaryDataTable.Columns.Length);
			// A session id that is too long is only logged, and the row keeps the full value.
			if (row.SessionId.Length > DataLayerDb.BinaryObjectTable.Columns.SessionId.Size)
				Logger.LogError($"Found too long session id:'{row.SessionId}'");
			if (path != null)
			{
				bool encrypted = reader.ReadBoolean(BinaryDataTable.Columns.IsEncrypted, false);
				row.ContentReference = path;
				// Path-based content records the encryption flag read from the source row in its
				// content source.
				var source = BinaryContentSource.Create(1, true, encrypted);
				row.ContentSource = source.DbValue;
			}
			else
			{
				// Without a path, the content reference is the SqlPath guid as text, and the
				// source is marked as migrated from SQL Server.
				row.ContentReference = reader.ReadGuidAsString(BinaryDataTable.Columns.SqlPath);
				var source = BinaryContentSource.SqlServerMigrated;
				row.ContentSource = source.DbValue;
			}

			return row;
		}

		static readonly Logger Logger = Logger.GetAssemblyLogger();

		/// <summary>
		/// Keys are compared by instance and held weakly, so a row no longer referenced elsewhere
		/// can be collected along with its entry. The stored object is only a marker.
		/// </summary>
		private static readonly ConditionalWeakTable<DestinationBinaryData.Row, object> ProcessedRows = new ConditionalWeakTable<DestinationBinaryData.Row, object>();
	}
}
