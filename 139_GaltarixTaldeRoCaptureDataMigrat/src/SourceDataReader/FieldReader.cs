/*
 * Loads the capture fields that belong to the folders and documents of the current chunk from the
 * source database. It converts them into the data-layer field model and stores each parent's
 * fields as serialized bytes on that parent's hierarchy entry. Read runs in three steps.
 * GetFieldReferences maps each field id to its parent and position. One batched query then loads
 * the field rows, and a second loads table rows for table-typed fields only. Fields are then
 * grouped per parent, ordered by index, enriched from document extensions and serialized. The
 * connection string, timeout, hierarchy info and cancellation token all come from the shared
 * ReadingContext.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation;
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.SourceData;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    /// <summary>
    /// Static-only reader with no per-instance state, so concurrent calls share only the logger and
    /// the constant query texts.
    /// </summary>
    public class FieldReader
    {
        /// <summary>
        /// A stored alternatives string equal to this text is treated as having no alternatives.
        /// </summary>
        private const string EmptyAlternatives =
            "<?xml version=\"1.0\" encoding=\"utf-16\"?>" +
            "\n\r" +
            "<ArrayOfAlternative xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" " +
            "xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" />";

        /// <summary>
        /// Shared by every call; Read wraps its whole run in one logging activity on it.
        /// </summary>
        private static readonly Logger Logger = Logger.GetAssemblyLogger();
        private static readonly string ReadFolderFieldIdsQuery =
            "select FolderId, FieldId, FieldIndex from FolderField WITH (NOLOCK) where FolderId IN (select Id from @folderIds)";

        /// <summary>
        /// Appended to the folder query only when the chunk has documents; the leading space keeps
        /// the concatenated text valid SQL. Because it is a union all, both halves return the same
        /// three columns in the same order: parent id, field id, index.
        /// </summary>
        private static readonly string ReadDocFieldIdsQuery =
            " union all select DocumentId, FieldId, FieldIndex from DocumentField WITH (NOLOCK) where DocumentId IN (select Id from @docIds)";

        /// <summary>
        /// Returns a map from field id to its parent object id and its position within that parent,
        /// covering both folder and document fields of the chunk.
        /// </summary>
        private static Dictionary<Guid, (Guid Id, int Index)> GetFieldReferences(ReadingContext context)
        {
            using (var conn = new SqlConnection(context.ConnectionString))
            {
                conn.Open();

                var fieldRefs = new Dictionary<Guid, (Guid Id, int Index)>();
                // Example: with document ids present, the text becomes "select ... from
                // FolderField ... union all select ... from DocumentField ...", so one round trip
                // returns both kinds of references.
                var sql = ReadFolderFieldIdsQuery;
                var docIds = context.ChunkHierarchiesInfo.GetIdsAsSqlArray(ObjType.Document);
                // Skipping the document half when there are no documents also means @docIds is
                // never declared, which is why the parameter is added only under the same
                // condition.
                var hasDocIds = docIds.Any();
                if (hasDocIds)
                {
                    sql += ReadDocFieldIdsQuery;
                }

                using (var cmd = new SqlCommand(sql, conn))
                {
                    cmd.CommandTimeout = context.Context.Settings.SqlCommandTimeout;
                    var hierarchyInfo = context.ChunkHierarchiesInfo;
                    if (hasDocIds)
                    {
                        // Parameter names must match the @docIds and @folderIds placeholders in
                        // the query text above.
                        cmd.AddTableParameter("docIds", docIds);
                    }

                    cmd.AddTableParameter("folderIds", hierarchyInfo.GetIdsAsSqlArray(ObjType.Folder));
                    using (var reader = cmd.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            var parentId = reader.GetGuid(0);
                            var fieldId = reader.GetGuid(1);
                            var fieldIndex = reader.GetInt32(2);
                            // Dictionary.Add throws ArgumentException if the same field id appears
                            // twice in the result. This can happen with a field referenced by two
                            // parents or by both a folder and a document, and it aborts the whole
                            // read.
                            fieldRefs.Add(fieldId, (parentId, fieldIndex));
                            // Checked once per row so a long result set can be cancelled midway;
                            // the exception propagates and the using blocks close the reader and
                            // connection.
                            context.CancelToken.ThrowIfCancellationRequested();
                        }
                    }
                }

                return fieldRefs;
            }
        }

        /// <summary>
        /// Entry point. Fills each chunk parent's Fields bytes, and records parents missing from
        /// the hierarchy in BrokenHierarchies instead of failing.
        /// </summary>
        internal static void Read(ReadingContext context)
        {
            using (Logger.StartNewActivity("FieldReader.Read()"))
            {
                // The keys of this map drive both the field-row query and, for each loaded row,
                // the lookup of its parent and index.
                var fieldRefs = GetFieldReferences(context);
                if (fieldRefs.Count == 0)
                {
                    //no requested fields found
                    return;
                }

                //fieldIdRefs + fieldTableRows + fieldsWithTables
                var loadedFields = new Dictionary<Guid, (Field field, string rowsOrder, List<CEBPM.DataLayer.Implementation.Model.FieldData.TableRow> rows)>(
                    fieldRefs.Count);

                //parentId + ChunkFields
                var chunkFields = new Dictionary<Guid, List<(Field field, int fieldIndex)>>(fieldRefs.Count);
                using (var conn = new SqlConnection(context.ConnectionString))
                {
                    conn.Open();


                    // Passes every referenced field id as one list parameter, so all fields of the
                    // chunk are loaded with a single query.
                    var param = FieldTable.Queries.LoadAllDataById
                        .PrepareParameters()
                        .Add(_.p1, fieldRefs.Keys);

                    loadedFields.Clear();
                    using (var reader = FieldTable.Queries.LoadAllDataById
                               .ExecuteReader(
                                   sql => new SqlCommand(sql, conn)
                                   {
                                       CommandTimeout = context.Context.Settings.SqlCommandTimeout
                                   }, param))
                    {
                        while (reader.NextRecord())
                        {
                            var fieldId = reader.ReadGuid(FieldTable.Columns.FieldId);
                            // The indexer throws KeyNotFoundException if the field query returns
                            // an id that GetFieldReferences did not report. Normally it returns
                            // only the requested ids.
                            var (parentId, fieldIndex) = fieldRefs[fieldId];
                            // rowsOrder is null for non-table fields and only used for table
                            // fields stored in loadedFields below.
                            var (field, rowsOrder) = ReadPlainField(reader);

                            // Groups fields by parent; the list keeps load order for now and is
                            // sorted by fieldIndex later.
                            if (!chunkFields.TryGetValue(parentId, out var fieldsList))
                            {
                                fieldsList = new List<(Field, int)>();
                                chunkFields.Add(parentId, fieldsList);
                            }

                            fieldsList.Add((field, fieldIndex));

                            // Only table fields need a second query, so only they are tracked here
                            // with an empty row list to be filled.
                            if (field.FieldType == FieldType.Table)
                            {
                                loadedFields.Add(fieldId, (field, rowsOrder, new List<CEBPM.DataLayer.Implementation.Model.FieldData.TableRow>()));
                            }

                            context.CancelToken.ThrowIfCancellationRequested();
                        }
                    }

                    //nothing to do
                    if (chunkFields.Count == 0)
                    {
                        // Reached when references existed but no matching field rows came back;
                        // nothing is written to the hierarchy.
                        return;
                    }

                    //read table rows
                    if (loadedFields.Count > 0)
                    {
                        // Loads the rows of every table field in one query keyed by field id; rows
                        // arrive in no guaranteed order, hence the reordering step after the
                        // connection closes.
                        var getParam = TableRowTable.Queries.LoadAllDataById
                            .PrepareParameters()
                            .Add(_.p1, loadedFields.Keys);
                        using (var reader = TableRowTable.Queries.LoadAllDataById
                                   .ExecuteReader(
                                       sql => new SqlCommand(sql, conn)
                                       {
                                           CommandTimeout = context.Context.Settings.SqlCommandTimeout
                                       }, getParam))
                        {
                            while (reader.NextRecord())
                            {
                                var fieldId = reader.ReadGuid(TableRowTable.Columns.FieldId);
                                // The tuple holds a reference to the list, so adding through this
                                // copy fills the same list that was stored in loadedFields.
                                var field = loadedFields[fieldId];
                                field.rows.Add(ReadTableRow(reader));
                                context.CancelToken.ThrowIfCancellationRequested();
                            }
                        }
                    }
                }

                foreach (var rec in loadedFields.Values)
                {
                    // Rows are attached to the table only after they have been reordered, so
                    // RowsList receives them in the order recorded in the table XML.
                    var (field, rowsOrder, rows) = rec;
                    //restore rows in correct order
                    rows.RestoreCollectionOrder(rowsOrder, r => r.Id.ToString());

                    foreach (var row in rows)
                    {
                        // Appends to whatever rows the table already holds; the table model built
                        // in ReadPlainField starts from its column set only.
                        field.InternalTable.RowsList.Add(row);
                    }
                }

                // The table rows now live inside the Field objects that chunkFields also
                // references, so this lookup map is no longer needed.
                loadedFields.Clear();
                foreach (var pair in chunkFields)
                {
                    var parentId = pair.Key;
                    var chunkFieldsList = pair.Value;
                    // Restores the stored field order within each parent. Example: fields loaded
                    // with indexes 2, 0, 1 are serialized as 0, 1, 2.
                    chunkFieldsList.Sort((p1, p2) => p1.fieldIndex.CompareTo(p2.fieldIndex));
                    var fields = new FieldsCollection(chunkFieldsList.Select(pi => pi.field));
                    // A parent id that is not among the chunk's hierarchy objects sends the field
                    // group to the broken-hierarchy branch instead of throwing.
                    if (context.ChunkHierarchiesInfo.AllHierarchyObjects.TryGetValue(parentId, out var parentHierarchy))
                    {
                        var parentObject = parentHierarchy.FindHierarchyObject(parentId);
                        if(parentObject.Type == ObjType.Document)
                        {
                            // Document fields carry extra per-field settings in the document's
                            // extensions, matched by names derived from the field name; folder
                            // fields get none of this.
                            foreach (var rec in chunkFieldsList)
                            {
                                var field = rec.field;
                                foreach (var ext in parentObject.Extensions)
                                {
                                    if (ext.Name == Utils.GetAllFieldChangesExtName(field.Name))
                                    {
                                        // bool.Parse accepts only "True" or "False"
                                        // (case-insensitive, trimmed) and throws FormatException
                                        // on any other stored text, failing the read.
                                        field.AllFieldChanges = bool.Parse(ext.TextValue);
                                    }
                                    else if (ext.Name == Utils.GetWordIdsExtName(field.Name))
                                    {
                                        // The extension text is turned into integer ids that
                                        // become the field's OCR word associations.
                                        field.SetOcrWordAssociations(ext.TextValue.GetDatabaseIntIds());
                                    }
                                }
                            }

                            // Document fields are stored under the document's own id, while folder
                            // fields below go through IdMapping first; a missing key in either map
                            // throws KeyNotFoundException.
                            parentHierarchy.Hierarchy.DocIdReferences[parentId].Fields = fields.SerializeToBytes();
                        }
                        else
                        {
                            // Folder references are keyed by the mapped id rather than the source
                            // folder id, so IdMapping must hold an entry for every folder parent
                            // found here.
                            parentHierarchy.Hierarchy.FolderRefById[context.ChunkHierarchiesInfo.IdMapping[parentId]].
                                Fields = fields.SerializeToBytes();
                        }
                        
                    }
                    else
                    {
                        //hierarchy is broken
                        context.Context.BrokenHierarchies.Add(parentId.ToString());
                        // Logged as a warning only; the remaining parents are still processed.
                        Logger.LogWarning(
                            "Broken hierarchy detected: no parent found for field: parent id = {0}.", parentId);
                    }
                }

                chunkFields.Clear();
            }
        }

        /// <summary>
        /// Builds one model table row from the current TableRow record, including its cells, which
        /// are stored as a serialized blob.
        /// </summary>
        private static CEBPM.DataLayer.Implementation.Model.FieldData.TableRow ReadTableRow(QueryDataReader reader)
        {
            var row = new CEBPM.DataLayer.Implementation.Model.FieldData.TableRow
            {
                ErrorDescription = reader.ReadString(TableRowTable.Columns.ErrorDescription),
                PageIndex = reader.ReadInt(TableRowTable.Columns.PageIndex),
                Tag = reader.ReadInt(TableRowTable.Columns.Tag),
                Valid = reader.ReadBoolean(TableRowTable.Columns.Valid),
                Id = reader.ReadInt(TableRowTable.Columns.Id),
                StartPage = reader.ReadInt(TableRowTable.Columns.StartPage),
                EndPage = reader.ReadInt(TableRowTable.Columns.EndPage)
            };
            // A null CellsData column yields a row with no cells rather than an error.
            var data = reader.ReadByteArray(TableRowTable.Columns.CellsData);
            if (data != null)
            {
                var cells = new List<TableCell>();
                using (var ms = new MemoryStream(data))
                {
                    // The blob is read with the source-side serializer into source cell objects,
                    // which are then copied field by field into the model's cell type.
                    new TableSerializer().Deserialize(cells, ms);
                }

                foreach (var oldCell in cells)
                {
                    var newCell = new CEBPM.DataLayer.Implementation.Model.FieldData.TableCell
                    {
                        Text = oldCell.Text,
                        Left = oldCell.Left,
                        Top = oldCell.Top,
                        Width = oldCell.Width,
                        Height = oldCell.Height,
                        PageIndex = oldCell.PageIndex,
                        ExtractionConfident = oldCell.ExtractionConfident,
                        ErrorDescription = oldCell.ErrorDescription,
                        Valid = oldCell.Valid,
                        ForcedValid = oldCell.ForcedValid,
                        DateValue = oldCell.DateValue,
                        DoubleValue = oldCell.DoubleValue,
                        Verified = oldCell.Verified,
                        ForcedValidDescription = oldCell.ForcedValidDescription,
                        Tag = oldCell.Tag,
                        StringTag = oldCell.StringTag,
                        DoubleTag = oldCell.DoubleTag,
                        Dirty = oldCell.Dirty,
                        CellIndex = oldCell.TableCellIndex,
                        OriginalValid = oldCell.OriginalValid
                    };
                    // Cells are added in the order the serializer produced them; CellIndex is
                    // copied from TableCellIndex, not recomputed from list position.
                    row.CellsList.Add(newCell);
                }
            }

            return row;
        }

        /// <summary>
        /// Maps the current Field record to a model Field. For table fields it also builds the
        /// table model and returns the stored row order, leaving the rows themselves for Read to
        /// add.
        /// </summary>
        private static (Field, string) ReadPlainField(QueryDataReader reader)
        {
            string rowsOrder = null;

            var field = new Field
            {
                Confidence = reader.ReadDouble(FieldTable.Columns.Confidence),
                FieldType = (FieldType)reader.ReadInt(FieldTable.Columns.FieldType),
                Level = reader.ReadInt(FieldTable.Columns.Level),
                Inherited = reader.ReadBoolean(FieldTable.Columns.Inherited),
                Name = reader.ReadString(FieldTable.Columns.Name),
                StringTag = reader.ReadString(FieldTable.Columns.StringTag),
                SuppressTraining = reader.ReadBoolean(FieldTable.Columns.SuppressTraining),
                Tag = reader.ReadInt(FieldTable.Columns.Tag),
                TrainingNeeded = reader.ReadBoolean(FieldTable.Columns.TrainingNeeded),
                UseForStatistics = reader.ReadBoolean(FieldTable.Columns.UseForStatistics),
                Verified = reader.ReadBoolean(FieldTable.Columns.Verified),
                UseInVerification = reader.ReadBoolean(FieldTable.Columns.UseInVerification),
                Height = reader.ReadInt(FieldTable.Columns.Height),
                Left = reader.ReadInt(FieldTable.Columns.LeftPosition),
                PageIndex = reader.ReadInt(FieldTable.Columns.PageIndex),
                Text = reader.ReadString(FieldTable.Columns.Text),
                Top = reader.ReadInt(FieldTable.Columns.TopPosition),
                Width = reader.ReadInt(FieldTable.Columns.Width),
                DateValue = reader.ReadDateTime(FieldTable.Columns.DateValue),
                DoubleValue = reader.ReadOptionalDouble(FieldTable.Columns.DoubleValue),
                ErrorDescription = reader.ReadString(FieldTable.Columns.ErrorDescription),
                ExtractionConfident =
                    reader.ReadBoolean(FieldTable.Columns.ExtractionConfident),
                ForcedValid = reader.ReadBoolean(FieldTable.Columns.ForcedValid),
                Valid = reader.ReadBoolean(FieldTable.Columns.Valid),
                ValidatedText = reader.ReadString(FieldTable.Columns.ValidatedText),
                Id = reader.ReadString(FieldTable.Columns.Id),
                DefaultValue = reader.ReadString(FieldTable.Columns.DefaultValue),
                VerificationMode =
                    (FieldVerificationMode)reader.ReadInt(FieldTable.Columns
                        .VerificationMode),
                OriginalHeight = reader.ReadInt(FieldTable.Columns.OriginalHeight),
                OriginalLeft = reader.ReadInt(FieldTable.Columns.OriginalLeft),
                OriginalPageIndex = reader.ReadInt(FieldTable.Columns.OriginalPageIndex),
                OriginalText = reader.ReadString(FieldTable.Columns.OriginalText),
                OriginalTop = reader.ReadInt(FieldTable.Columns.OriginalTop),
                OriginalValid = reader.ReadBoolean(FieldTable.Columns.OriginalValid),
                OriginalVerified = reader.ReadBoolean(FieldTable.Columns.OriginalVerified),
                OriginalWidth = reader.ReadInt(FieldTable.Columns.OriginalWidth),
                Preserve = reader.ReadBoolean(FieldTable.Columns.Preserve),
                ExcludeFromAnalytics =
                    reader.ReadBoolean(FieldTable.Columns.ExcludeFromAnalytics),
                MaskValueInAnalytics =
                    reader.ReadBoolean(FieldTable.Columns.MaskValueInAnalytics),
                ForcedValidDescription =
                    reader.ReadString(FieldTable.Columns.ForcedValidDescription)
            };
            // This column is read unconditionally, so the value is expected to be non-null.
            var alternativesXml = reader.ReadString(FieldTable.Columns.AlternativesXml);
            // Ordinal string equality: only an exact match of the constant skips parsing, so any
            // variation in whitespace or line breaks goes through deserialization.
            if (alternativesXml != EmptyAlternatives)
            {
                // Source alternatives are copied into model alternatives one by one, keeping their
                // order.
                var alternatives = Utils.DeserializeXml<SourceData.Alternative>(alternativesXml, EmptyAlternatives);
                var altList = new List<CEBPM.DataLayer.Implementation.Model.FieldData.Alternative>();
                foreach (var oldAlt in alternatives)
                {
                    var newAlt = new CEBPM.DataLayer.Implementation.Model.FieldData.Alternative
                    {
                        Text = oldAlt.Text,
                        Height = oldAlt.Height,
                        Width = oldAlt.Width,
                        Confidence = oldAlt.Confidence,
                        Left = oldAlt.Left,
                        PageIndex = oldAlt.PageIndex,
                        Top = oldAlt.Top
                    };
                    
                    altList.Add(newAlt);
                }
                
                // Not called when the alternatives equal the empty constant, so such fields keep
                // whatever alternatives a new Field starts with.
                field.SetAlternatives(altList);
            }

            if (field.FieldType == FieldType.Table)
            {
                // The table structure (columns, page bounds, row order, rectangles) comes from the
                // TableXml column; rows come later from the TableRow table.
                var table = SourceData.Table.DeserializeTable(
                    reader.ReadString(FieldTable.Columns.TableXml));
                
                var tableModel = new CEBPM.DataLayer.Implementation.Model.FieldData.Table(GetTableColumns(table.Columns))
                {
                    EndPage = table.EndPage,
                    StartPage = table.StartPage,
                    ErrorDescription = table.ErrorDescription,
                    Tag = table.Tag,
                    Valid = table.Valid,
                    LastRowId = table.LastRowId
                };

                field.Table = tableModel;
                // Read later uses this value with RestoreCollectionOrder to reorder rows by their
                // Id, turned into a string.
                rowsOrder = table.RowsOrder;
                // Page rectangles are set after the table is assigned to the field and keep their
                // source order.
                tableModel.SetPageRectangles(ConvertPageRectangles(table.PageRectangles));
            }

            return (field, rowsOrder);
        }

        /// <summary>
        /// Copies source column definitions into model columns, preserving enumeration order and
        /// each column's TableColumnIndex.
        /// </summary>
        private static IReadOnlyList<CEBPM.DataLayer.Implementation.Model.FieldData.TableColumn> GetTableColumns(ITableColumnsCollection tableColumns)
        {
            var list = new List<CEBPM.DataLayer.Implementation.Model.FieldData.TableColumn>(tableColumns.Count);
            // The explicit type in foreach casts each element, so a collection item that is not
            // this TableColumn type throws InvalidCastException.
            foreach (TableColumn oldCol in tableColumns)
            {
                var newCol = new CEBPM.DataLayer.Implementation.Model.FieldData.TableColumn(oldCol.Gcid, oldCol.Name,
                    oldCol.ColumnType, oldCol.DefaultValue, oldCol.TableColumnIndex, null, oldCol.AlwaysValid)
                {
                    Tag = oldCol.Tag,
                    DoubleSum = oldCol.DoubleSum,
                    StartPage = oldCol.StartPage,
                    EndPage = oldCol.EndPage,
                    ExcludeFromAnalytics = oldCol.ExcludeFromAnalytics,
                    MaskValueInAnalytics = oldCol.MaskValueInAnalytics,
                    Sum = oldCol.Sum,
                    AllFieldChanges = oldCol.AllFieldChanges
                };

                list.Add(newCol);
            }

            return list;
        }

        /// <summary>
        /// Copies each source page rectangle into a model rectangle with the same page, position
        /// and size, keeping order; an empty source gives an empty list.
        /// </summary>
        private static IReadOnlyList<CEBPM.DataLayer.Implementation.Model.FieldData.PageRectangle> ConvertPageRectangles(CEBPM.DataLayer.Api.IReadOnlyCollection<IPageRectangle> srcPageRectangles)
        {
            var dstPageRectangles =
                new List<CEBPM.DataLayer.Implementation.Model.FieldData.PageRectangle>(srcPageRectangles.Count);
            foreach (var src in srcPageRectangles)
            {
                dstPageRectangles.Add(
                    new CEBPM.DataLayer.Implementation.Model.FieldData.PageRectangle(src.PageIndex, src.Left, src.Top, src.Width,
                        src.Height));
            }

            return dstPageRectangles;
        }
    }
}
