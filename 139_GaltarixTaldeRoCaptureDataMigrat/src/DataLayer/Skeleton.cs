// The data layer's API and model (Galtarix.CEBPM.DataLayer.*): the destination data model that the
// migration writes (protobuf-net contracts, serialized into the destination rows), the interfaces
// that the source data implements, and the helpers the migration calls.
using System;
using System.Collections.Generic;

namespace Galtarix.CEBPM.DataLayer.Api
{
    using ProtoBuf;

    // The interfaces of the capture data that the source data implements; the migration reads
    // tables' columns and page rectangles through them.
    public interface IReadOnlyCollection<T> : IEnumerable<T>
    {
        int Count { get; }
    }

    public interface ITableColumnsCollection : IEnumerable<ITableColumn>
    {
        int Count { get; }
    }

    public interface IPageRectangle
    {
        int PageIndex { get; }
        int Left { get; }
        int Top { get; }
        int Width { get; }
        int Height { get; }
    }

    public interface ITable { }
    public interface ITableColumn { }
    public interface ITableRowsCollection { }
    public interface ITableCell { }
    public interface ICellData { }
    public interface ICellBaseData { }
    public interface IRectangle { }
    public interface IMultipageData { }
    public interface IAlternative { }
    public interface IBarcode { }
    public interface IStickyNote { }
    public interface IRendition { }
    public interface IBinaryData { }
    public interface IDocumentType { }
    public interface IDocumentTypeVariantIdentity { }

    public enum FieldType
    {
        Text,
        Table
    }

    public enum FieldVerificationMode
    {
        Default
    }

    public enum BarcodeType
    {
        Unknown
    }

    public enum BarcodeOrientation
    {
        Unknown
    }

    public enum RotationType
    {
        None
    }

    public enum PageSide
    {
        Front
    }

    [Flags]
    public enum OnlineLearningOptions
    {
        None = 0
    }

    /// <summary>
    /// The database identity of an object.
    /// </summary>
    [ProtoContract]
    public struct InternalId
    {
        public InternalId(long value)
        {
            Value = value;
        }

        [ProtoMember(1)]
        public long Value { get; private set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class ClassificationResult
    {
        public double Confidence { get; set; }
        public int ResultType { get; set; }
        public string DocumentTypeId { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class DocumentGroupInfo
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
        public string CategoryId { get; set; }
        public string CategoryName { get; set; }
    }
}

namespace Galtarix.CEBPM.DataLayer.Common
{
    /// <summary>
    /// One instance of T per process, made on first use with T's own (non-public) constructor.
    /// </summary>
    public abstract class Singleton<T> where T : class
    {
        private static readonly Lazy<T> Lazy = new Lazy<T>(() => (T)Activator.CreateInstance(typeof(T), true));

        public static T Instance => Lazy.Value;
    }
}

namespace Galtarix.CEBPM.DataLayer.Properties
{
    internal static class Resources
    {
        /// <summary>
        /// The document type of documents that have none.
        /// </summary>
        internal const string DefaultDocumentTypeId = "00000000000000000000000000000000";
        internal const string DefaultDocumentTypeName = "Default";
    }
}

namespace Galtarix.CEBPM.DataLayer.Implementation
{
    using Galtarix.CEBPM.DataLayer.Implementation.Model;

    /// <summary>
    /// A page of a document's page list.
    /// </summary>
    [ProtoBuf.ProtoContract(ImplicitFields = ProtoBuf.ImplicitFields.AllPublic)]
    public class Page
    {
        public PageModel Model { get; set; }

        public Guid? DocumentId { get; set; }

        public static Page Create(Guid? documentId, PageModel model) => new Page { DocumentId = documentId, Model = model };
    }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking
{
    public class ChangeTrackingDictionary<TKey, TValue> : Dictionary<TKey, TValue>
    {
        public void Add(KeyValuePair<TKey, TValue> item) => Add(item.Key, item.Value);
    }

    public class ChangeTrackersList<T> : List<T> { }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.Model.FieldData
{
    using System.Collections;
    using Galtarix.CEBPM.DataLayer.Api;

    /// <summary>
    /// The rows of a source table, filled when the table is read.
    /// </summary>
    public class TableRowsCollection : List<TableRow>, ITableRowsCollection { }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.Database
{
    using Galtarix.CEBPM.DataLayer.Implementation.SqlTools;

    /// <summary>
    /// The destination's BinaryObject table, with the column sizes that the migration checks.
    /// </summary>
    public sealed class BinaryObjectTable : DbTable<BinaryObjectTable, BinaryObjectTable.TableSchema>
    {
        public class TableSchema
        {
            public readonly StringColumn SessionId = new StringColumn { Size = 64 };
        }
    }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.Model.Atoms
{
    /// <summary>
    /// Where a binary's content is kept, as one database value: 1 a file (in the file store,
    /// perhaps encrypted), 2 SQL Server content moved by the migration.
    /// </summary>
    public struct BinaryContentSource
    {
        private const ushort Encrypted = 0x100;
        private const ushort External = 0x200;

        private BinaryContentSource(ushort dbValue)
        {
            DbValue = dbValue;
        }

        public ushort DbValue { get; }

        public static BinaryContentSource SqlServerMigrated { get; } = new BinaryContentSource(2);

        public static BinaryContentSource Create(byte store, bool external, bool encrypted) =>
            new BinaryContentSource((ushort)(store | (external ? External : 0) | (encrypted ? Encrypted : 0)));

        public static BinaryContentSource CreateFromValue(ushort dbValue) => new BinaryContentSource(dbValue);
    }
}
