/*
 * Describes six database tables as sealed DbTable subclasses, each with a nested TableSchema of
 * typed column objects and a nested Queries class of prebuilt select statements. Each table passes
 * itself and its own schema as DbTable's type arguments, and the queries reach the columns through
 * the Columns member that the class inherits rather than declares. Every query takes its filter
 * values through the single parameter p1 and keeps only rows whose key column is in that set, so
 * callers load rows in batches of ids. The queries are static readonly fields, so each is built
 * once, when its Queries class is initialized, and every caller shares that one object.
 */
using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;
using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.Database
{
	// table objecthierarchy
	sealed class ObjectHierarchyTable : DbTable<ObjectHierarchyTable, ObjectHierarchyTable.TableSchema>
	{
		/// <summary>
		/// Each row holds one parent id and one child id. Both columns are UniqueIdColumn, the same
		/// column type as FolderTable.Id and DocumentTable.Id.
		/// </summary>
		public class TableSchema
		{
			public readonly UniqueIdColumn ParentId = new UniqueIdColumn();
			public readonly UniqueIdColumn ChildId = new UniqueIdColumn();
		}

		internal static class Queries
		{
			/// <summary>
			/// Only rows whose ParentId is in p1 match, so one run returns one level of children
			/// and not deeper descendants. For example, passing {A} returns A's direct children B
			/// and C. To reach B's and C's children, run the query again with the returned ChildId
			/// values. Only the two listed columns are selected, which here is the whole schema.
			/// </summary>
			public static readonly SelectQuery GetDescendantsByParentId = SelectQuery.SelectColumns<ObjectHierarchyTable>(new ColumnSchema[] { Columns.ParentId, Columns.ChildId }).Where(() => Columns.ParentId.In(@_.p1)).WithNoLock();
		}
	}

	// table tablerow
	sealed class TableRowTable : DbTable<TableRowTable, TableRowTable.TableSchema>
	{
		/// <summary>
		/// CellsData is stored as a VarBinaryColumn, so its raw bytes are all that this layer
		/// exposes. FieldId uses the same column type as FieldTable.FieldId, and the query below
		/// keys on it.
		/// </summary>
		internal class TableSchema
		{
			public readonly StringColumn ErrorDescription = new StringColumn();
			public readonly IntColumn PageIndex = new IntColumn();
			public readonly IntColumn Tag = new IntColumn();
			public readonly BitColumn Valid = new BitColumn();
			public readonly IntColumn Id = new IntColumn();
			public readonly VarBinaryColumn CellsData = new VarBinaryColumn();
			public readonly UniqueIdColumn FieldId = new UniqueIdColumn();
			public readonly IntColumn StartPage = new IntColumn();
			public readonly IntColumn EndPage = new IntColumn();
		}

		public static class Queries
		{
			static readonly TableSchema Temp = Columns;
            /// <summary>
            /// The filter is on FieldId, not on the integer Id, so p1 must hold field ids. Every
            /// row belonging to those fields comes back, with all columns.
            /// </summary>
            public static readonly SelectQuery LoadAllDataById = SelectQuery.SelectAllColumns<TableRowTable>().Where(() => Columns.FieldId.In(@_.p1)).WithNoLock();
		}
	}

	// table field
	sealed class FieldTable : DbTable<FieldTable, FieldTable.TableSchema>
	{
		/// <summary>
		/// Several Original* columns repeat a current column (Height, Left, PageIndex, Text, Top,
		/// Valid, Verified, Width), so a change to one of these usually needs the matching change
		/// to the other. Id here is a StringColumn, while the filter key is the UniqueIdColumn
		/// FieldId.
		/// </summary>
		internal class TableSchema
		{
			public readonly UniqueIdColumn FieldId = new UniqueIdColumn();
			public readonly FloatColumn Confidence = new FloatColumn();
			public readonly IntColumn FieldType = new IntColumn();
			public readonly IntColumn Level = new IntColumn();
			public readonly BitColumn Inherited = new BitColumn();
			public readonly StringColumn Name = new StringColumn();
			public readonly StringColumn StringTag = new StringColumn();
			public readonly BitColumn SuppressTraining = new BitColumn();
			public readonly IntColumn Tag = new IntColumn();
			public readonly BitColumn TrainingNeeded = new BitColumn();
			public readonly BitColumn UseForStatistics = new BitColumn();
			public readonly BitColumn Verified = new BitColumn();
			public readonly BitColumn UseInVerification = new BitColumn();
			public readonly IntColumn Height = new IntColumn();
			public readonly IntColumn LeftPosition = new IntColumn();
			public readonly IntColumn PageIndex = new IntColumn();
			public readonly StringColumn Text = new StringColumn();
			public readonly IntColumn TopPosition = new IntColumn();
			public readonly IntColumn Width = new IntColumn();
			public readonly DateTimeColumn DateValue = new DateTimeColumn();
			public readonly FloatColumn DoubleValue = new FloatColumn();
			public readonly StringColumn ErrorDescription = new StringColumn();
			public readonly BitColumn ExtractionConfident = new BitColumn();
			public readonly BitColumn ForcedValid = new BitColumn();
			public readonly BitColumn Valid = new BitColumn();
			public readonly StringColumn ValidatedText = new StringColumn();
			public readonly StringColumn Id = new StringColumn();
			public readonly StringColumn TableXml = new StringColumn();
			public readonly StringColumn DefaultValue = new StringColumn();
			public readonly StringColumn AlternativesXml = new StringColumn();
			public readonly IntColumn VerificationMode = new IntColumn();
			public readonly StringColumn ForcedValidDescription = new StringColumn();
			public readonly IntColumn OriginalHeight = new IntColumn();
			public readonly IntColumn OriginalLeft = new IntColumn();
			public readonly IntColumn OriginalPageIndex = new IntColumn();
			public readonly StringColumn OriginalText = new StringColumn();
			public readonly IntColumn OriginalTop = new IntColumn();
			public readonly BitColumn OriginalValid = new BitColumn();
			public readonly BitColumn OriginalVerified = new BitColumn();
			public readonly IntColumn OriginalWidth = new IntColumn();
			public readonly BitColumn Preserve = new BitColumn();
			public readonly BitColumn ExcludeFromAnalytics = new BitColumn();
			public readonly BitColumn MaskValueInAnalytics = new BitColumn();
		}

		public static class Queries
		{
			static readonly TableSchema Temp = Columns;
			/// <summary>
			/// This keys on FieldId, like TableRowTable's LoadAllDataById. The same id set can
			/// therefore load both the fields and their table rows.
			/// </summary>
			public static readonly SelectQuery LoadAllDataById = SelectQuery.SelectAllColumns<FieldTable>().Where(() => Columns.FieldId.In(@_.p1)).WithNoLock();
		}
	}

	/// <summary>
	/// Unlike the other tables, this class is public. Its Queries class stays internal, so code
	/// outside the assembly can see the schema but not LoadFoldersById.
	/// </summary>
	public sealed class FolderTable : DbTable<FolderTable, FolderTable.TableSchema>
	{
		/// <summary>
		/// The schema must be public because the public FolderTable uses it as a type argument of
		/// its base class, and C# rejects a public class whose base type mentions a less accessible
		/// type.
		/// </summary>
		public class TableSchema
		{
			public readonly UniqueIdColumn Id = new UniqueIdColumn();
			public readonly IntColumn Version = new IntColumn();
			public readonly UniqueIdColumn ParentId = new UniqueIdColumn();
			public readonly UniqueIdColumn RootId = new UniqueIdColumn();
			public readonly StringColumn Description = new StringColumn();
			public readonly StringColumn DisplayName = new StringColumn();
			public readonly StringColumn NamingCustomText = new StringColumn();
			public readonly BitColumn Valid = new BitColumn();
			public readonly BitColumn ValidationPerformed = new BitColumn();
			public readonly BitColumn Verified = new BitColumn();
			public readonly BitColumn ReviewValid = new BitColumn();
			public readonly BitColumn ReviewForceValid = new BitColumn();
			public readonly StringColumn ErrorDescription = new StringColumn();
			public readonly StringColumn TypeName = new StringColumn();
			public readonly StringColumn TypeId = new StringColumn();
			public readonly FloatColumn TypeVersion = new FloatColumn();
			public readonly StringColumn NameTemplate = new StringColumn();
			public readonly DateTimeColumn CreatedAt = new DateTimeColumn();
			public readonly DateTimeColumn LastAccessedAt = new DateTimeColumn();
			public readonly StringColumn CreatedBy = new StringColumn();
			public readonly StringColumn FolderXmlType = new StringColumn();
			public readonly IntColumn FolderIndex = new IntColumn();
			public readonly StringColumn DocumentsOrder = new StringColumn();
			public readonly IntColumn ObjectIndex = new IntColumn();
			public readonly IntColumn Tag = new IntColumn();
			public readonly StringColumn PropertyBag = new StringColumn();
		}

		internal static class Queries
		{
			static readonly TableSchema Temp = Columns;
            /// <summary>
            /// The filter is on Id alone. ParentId and RootId are loaded as ordinary columns and
            /// never filtered on, so walking a folder tree has to go through ObjectHierarchyTable
            /// or repeated calls.
            /// </summary>
            public static readonly SelectQuery LoadFoldersById = SelectQuery.SelectAllColumns<FolderTable>().Where(() => Columns.Id.In(@_.p1)).WithNoLock();
		}
	}

	// table ingestedfile
	sealed class BinaryDataTable : DbTable<BinaryDataTable, BinaryDataTable.TableSchema>
	{
		/// <summary>
		/// The string columns here, unlike those in the other tables, get a constructor argument,
		/// and each of the three has its own value. Code that writes longer values should check how
		/// StringColumn treats that argument. SqlPath is a UniqueIdColumn, not a string.
		/// </summary>
		internal class TableSchema
		{
			public readonly UniqueIdColumn FileId = new UniqueIdColumn();
			public readonly StringColumn MimeType = new StringColumn(255);
			public readonly StringColumn Path = new StringColumn(255);
			public readonly StringColumn SessionId = new StringColumn(100);
			public readonly DateTimeColumn CreationDate = new DateTimeColumn();
			public readonly BigIntColumn Length = new BigIntColumn();
			public readonly UniqueIdColumn SqlPath = new UniqueIdColumn();
			public readonly BitColumn IsEncrypted = new BitColumn();
		}

		public static class Queries
		{
			static readonly TableSchema Temp = Columns;
			/// <summary>
			/// The name differs from the LoadAllDataById used elsewhere, but the query has the same
			/// shape. It selects every column and matches FileId against p1.
			/// </summary>
			public static readonly SelectQuery SelectAllDataById = SelectQuery.SelectAllColumns<BinaryDataTable>().Where(() => Columns.FileId.In(@_.p1)).WithNoLock();
		}
	}

	// table document
	sealed class DocumentTable : DbTable<DocumentTable, DocumentTable.TableSchema>
	{
		/// <summary>
		/// TypeId here is a FixedStringColumn built with an argument, while FolderTable.TypeId is a
		/// plain StringColumn, so values should not be copied between the two without checking.
		/// FileId has the same column type as BinaryDataTable.FileId.
		/// </summary>
		internal class TableSchema
		{
			public readonly UniqueIdColumn Id = new UniqueIdColumn();
			public readonly IntColumn Version = new IntColumn();
			public readonly UniqueIdColumn ParentId = new UniqueIdColumn();
			public readonly UniqueIdColumn RootId = new UniqueIdColumn();
			public readonly StringColumn DisplayName = new StringColumn();
			public readonly BitColumn Valid = new BitColumn();
			public readonly BitColumn ValidationPerformed = new BitColumn();
			public readonly BitColumn Verified = new BitColumn();
			public readonly BitColumn ReviewValid = new BitColumn();
			public readonly BitColumn ReviewForceValid = new BitColumn();
			public readonly StringColumn ErrorDescription = new StringColumn();
			public readonly StringColumn TypeName = new StringColumn();
			public readonly FixedStringColumn TypeId = new FixedStringColumn(40);
			public readonly FloatColumn TypeVersion = new FloatColumn();
			public readonly StringColumn NameTemplate = new StringColumn();
			public readonly DateTimeColumn CreatedAt = new DateTimeColumn();
			public readonly DateTimeColumn LastAccessedAt = new DateTimeColumn();
			public readonly UniqueIdColumn FileId = new UniqueIdColumn();
			public readonly BitColumn Rejected = new BitColumn();
			public readonly StringColumn RejectionReason = new StringColumn();
			public readonly BitColumn SeparationProceeded = new BitColumn();
			public readonly BitColumn ClassificationUnconfident = new BitColumn();
			public readonly StringColumn ClassificationResults = new StringColumn();
			public readonly IntColumn OnlineLearningOptions = new IntColumn();
			public readonly StringColumn OnlineLearningComments = new StringColumn();
			public readonly BitColumn ForceClassificationOnlineLearning = new BitColumn();
			public readonly StringColumn ReviewForceValidReason = new StringColumn();
			public readonly StringColumn DocumentTypes = new StringColumn();
			public readonly StringColumn NamedEntities = new StringColumn();
			public readonly BitColumn IsReclassified = new BitColumn();
			public readonly BitColumn RejectedByFailure = new BitColumn();
			public readonly StringColumn DocumentTypeVariantName = new StringColumn();
		}

		public static class Queries
		{
			static readonly TableSchema Temp = Columns;
            /// <summary>
            /// This matches Id against p1, in the same way as FolderTable's LoadFoldersById, and
            /// returns every column for each matching document.
            /// </summary>
            public static readonly SelectQuery LoadAllDataById = SelectQuery.SelectAllColumns<DocumentTable>().Where(() => Columns.Id.In(@_.p1)).WithNoLock();
		}
	}
}
