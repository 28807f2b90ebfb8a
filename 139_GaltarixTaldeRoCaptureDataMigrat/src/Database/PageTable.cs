/*
 * Describes the page table for the shared query builder. TableSchema lists one typed column for
 * each field a page row carries, and Queries holds a prebuilt select over those columns. DbTable
 * is given the class itself and its schema type, and the query reaches the columns through the
 * inherited Columns member.
 */
using System.Linq.Expressions;
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;

namespace Galtarix.TaldeRo.CaptureDataMigration.Database
{
    internal sealed class PageTable : DbTable<PageTable, PageTable.TableSchema>
    {
        internal class TableSchema
        {
            public readonly UniqueIdColumn PageId = new UniqueIdColumn();

            public readonly UniqueIdColumn DocumentId = new UniqueIdColumn();

            public readonly IntColumn PageIndex = new IntColumn();

            public readonly UniqueIdColumn FileId = new UniqueIdColumn();

            public readonly BitColumn Rejected = new BitColumn();

            public readonly StringColumn RejectionReason = new StringColumn();

            public readonly IntColumn Rotation = new IntColumn();

            public readonly BitColumn SplitPage = new BitColumn();

            public readonly IntColumn Side = new IntColumn();

            public readonly StringColumn SheetId = new StringColumn();

            public readonly IntColumn Width = new IntColumn();

            public readonly IntColumn Height = new IntColumn();

            public readonly FloatColumn HorizontalResolution = new FloatColumn();

            public readonly FloatColumn VerticalResolution = new FloatColumn();

            public readonly UniqueIdColumn TextLinesId = new UniqueIdColumn();

            public readonly StringColumn Annotations = new StringColumn();

            public readonly StringColumn Barcodes = new StringColumn();

            public readonly StringColumn LayoutClassificationResults = new StringColumn();

            public readonly StringColumn ContentClassificationResults = new StringColumn();

            public readonly StringColumn TdsResults = new StringColumn();

            public readonly BitColumn RejectedByFailure = new BitColumn();
        }

        internal static class Queries
        {
            private static readonly TableSchema Temp = Columns;

            /// <summary>
            /// Returns every column of the pages whose DocumentId is in the supplied set, so the
            /// parent in the name is the document. WithNoLock asks for a read without shared locks,
            /// which can return rows from transactions that are not yet committed.
            /// </summary>
            public static SelectQuery SelectAllDataByParentId = SelectQuery.SelectAllColumns<PageTable>()
                .Where(() => Columns.DocumentId.In(_.p1)).WithNoLock();
        }
    }
}
