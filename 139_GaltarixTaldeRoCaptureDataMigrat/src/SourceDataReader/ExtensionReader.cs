/*
 * Loads the extensions (name, optional text, optional file id) of every object in the chunk with
 * one SQL batch. It attaches each extension to the matching hierarchy object and returns, grouped
 * by page id, the page extensions whose page is not in AllHierarchyObjects. All chunk ids are sent
 * as one table parameter. The batch tags each link with 1, 2 or 3 for document, folder or page,
 * and that tag decides where a row goes when the owner is not found. Unlike DocumentReader, this
 * runs synchronously and is not retried.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    internal static class ExtensionReader
    {
        /// <summary>
        /// Returns only extensions of pages that are not in AllHierarchyObjects. Every other
        /// extension is either attached in place or logged and discarded.
        /// </summary>
        public static Dictionary<Guid, List<Extension>> Read(ReadingContext context)
        {
            using (var conn = new SqlConnection(context.ConnectionString))
            {
                conn.Open();
                using (var command = new SqlCommand(ReadAllExtensionsQuery, conn))
                {
                    command.CommandTimeout = context.Context.Settings.SqlCommandTimeout;
                    var pageExtensions = new Dictionary<Guid, List<Extension>>();
                    var hierarchyInfo = context.ChunkHierarchiesInfo;
                    DbAccessHelper.AddTableParameter(command, "allIds", DbAccessHelper.GetIdsAsSqlArray(hierarchyInfo));

                    using (var reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            // Cancellation is checked once per row. A cancel throws and the
                            // partial dictionary is lost.
                            context.CancelToken.ThrowIfCancellationRequested();

                            var objectId = reader.GetGuid(0);
                            // The tag comes from the literal column the batch writes into
                            // #ExtInfo.
                            var objType = (ObjType)reader.GetByte(1);

                            var extension = new Extension
                            {
                                Name = reader.GetString(2),
                                TextValue = reader.IsDBNull(3) ? null : reader.GetString(3),
                                FileId = reader.IsDBNull(4) ? (Guid?)null : reader.GetGuid(4),
                            };
                            // AllHierarchyObjects maps an object id to its root, and the object is
                            // then found inside that root. Documents that an earlier reader
                            // removed from this map end up in the branches below.
                            if (hierarchyInfo.AllHierarchyObjects.TryGetValue(objectId, out var root))
                            {
                                var currentHierarchyObject = root.FindHierarchyObject(objectId);
                                currentHierarchyObject.Extensions.Add(extension);
                            }
                            else if(objType != ObjType.Page)
                            {
                                // A document or folder that is missing from the map has nowhere to
                                // go, so its extension is only logged.
                                _logger.LogError("Broken hierarchy detected: no parent found for extension: parent id = {0}.", objectId);
                            }
                            else
                            {
                                // A page with several extensions collects them all in one list.
                                // For example, three rows for the same page id give a single list
                                // of three.
                                if (pageExtensions.TryGetValue(objectId, out var pageExts))
                                {
                                    pageExts.Add(extension);
                                }
                                else
                                {
                                    pageExtensions.Add(objectId, new List<Extension> { extension });
                                }
                            }
                        }
                        // The result is empty when every owner was found or no pages had
                        // extensions.
                        return pageExtensions;
                    }
                }
            }
        }

        private static readonly Logger _logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// The batch fills a temp table from the three link tables, reaching pages through
        /// Page.DocumentId, then joins it to Extension and drops the temp table at the end. All
        /// reads use NOLOCK.
        /// </summary>
        static string ReadAllExtensionsQuery = @"
                CREATE TABLE #ExtInfo 
                (ExtId UNIQUEIDENTIFIER, ObjectId UNIQUEIDENTIFIER, ObjType TINYINT);             
                
                INSERT INTO #ExtInfo 
                SELECT ExtensionId, DocumentId, 1 FROM DocumentExtension WITH (NOLOCK) WHERE DocumentId IN (SELECT Id FROM @allIds)
                UNION ALL
                SELECT ExtensionId, FolderId, 2 FROM FolderExtension WITH (NOLOCK) whEre FolderId IN (SELECT Id FROM @allIds)
                UNION ALL
                SELECT ExtensionId, PageId, 3 FROM PageExtension WITH (NOLOCK) WHERE PageId IN (SELECT pageId FROM Page WHERE DocumentId IN (SELECT Id FROM @allIds))
                
                SELECT i.ObjectId, i.ObjType, Name, Text, FileId FROM Extension e WITH (NOLOCK) INNER JOIN #ExtInfo i ON e.ExtensionId = i.ExtId
                DROP TABLE #ExtInfo";
    }
}
