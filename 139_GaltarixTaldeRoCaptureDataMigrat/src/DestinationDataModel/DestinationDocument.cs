/*
 * Describes one destination document record as a mutable Row, plus a size estimate through ISize.
 * GetNewRow creates a row with only its two identifiers set, and callers fill in the rest. Each
 * serialized payload column falls back to a default byte array when unset. The defaults are
 * serialized once, when the type is first used, so every row with an unset payload returns the
 * same array instances rather than a fresh serialization.
 */
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;
using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel
{
    internal class DestinationDocument
    {
        /// <summary>
        /// Each default is built once by the static initializer. If any of these serializations
        /// throws, the type cannot be initialized and every later use of DestinationDocument fails.
        /// </summary>
        private static readonly byte[] DefaultPropertyBag = Utils.SerializeToBytes(Galtarix.CEBPM.DataLayer.Implementation.Model.DocumentPlainPropertiesData.CreateNew());
        private static readonly byte[] DefaultPages = Utils.SerializeToBytes(new Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking.ChangeTrackersList<Galtarix.CEBPM.DataLayer.Implementation.Page>());
        private static readonly byte[] DefaultBinaryObjects = Utils.SerializeToBytes(new Galtarix.CEBPM.DataLayer.Implementation.Model.DocumentBinaryReferences());
        private static readonly byte[] DefaultTextExtensions = Utils.SerializeToBytes(new Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking.ChangeTrackingDictionary<string, string>());
        private static readonly byte[] DefaultFields = Utils.SerializeToBytes(new Galtarix.CEBPM.DataLayer.Implementation.Model.FieldsCollection());

        /// <summary>
        /// Only InternalId and Id are set here. Every other member keeps its default: numbers are
        /// 0, Locked is false, strings and dates are null, and Version and SchemaVersion are 1 from
        /// their initializers.
        /// </summary>
        public static Row GetNewRow(long id, Guid uniqueId)
        {
            return new Row
            {
                InternalId = id,
                Id = uniqueId
            };
        }

        public class Row : ISize
        {
            /// <summary>
            /// These backing fields stay null until assigned. A null value means the matching
            /// property reports the shared default array.
            /// </summary>
            private byte[] _pages;
            private byte[] _binaryObjects;
            private byte[] _textExtensions;
            private byte[] _fields;
            private byte[] _plainProps;

            public long InternalId { get; set; }

            public Guid Id { get; set; }

            public long ParentId { get; set; }

            public long RootId { get; set; }

            public int DocumentIndex { get; set; }

            public bool Locked { get; set; }

            public string LockedBy { get; set; }

            public DateTime? LockedAt { get; set; }

            public DateTime? CreatedAt { get; set; }

            public DateTime? LastAccessedAt { get; set; }

            public string TypeName { get; set; }

            public string TypeId { get; set; }

            public double TypeVersion { get; set; }

            public byte[] PropertyBag
            {
                // Assigning null later brings back the default instead of storing an empty column.
                // The returned default is one array shared by every row with this field unset, so
                // a change to its contents shows up in all of them.
                get => _plainProps ?? DefaultPropertyBag;
                set => _plainProps = value;
            }

            public byte[] Pages
            {
                get => _pages ?? DefaultPages;
                set => _pages = value;
            }

            public byte[] BinaryObjects
            {
                get => _binaryObjects ?? DefaultBinaryObjects;
                set => _binaryObjects = value;
            }

            public byte[] TextExtensions
            {
                get => _textExtensions ?? DefaultTextExtensions;
                set => _textExtensions = value;
            }

            public byte[] Fields
            {
                get => _fields ?? DefaultFields;
                set => _fields = value;
            }

            public int PagesCount { get; set; }

            public DateTime? FinishedAt { get; set; }

            /// <summary>
            /// Adds the object's own size, step by step, to the size of each fixed-width member.
            /// Nullable dates, strings and byte arrays are left to GetVariableSizeInBytes.
            /// </summary>
            public long GetConstantSizeInBytes()
            {
                long thisSize = SizeCalc.SizeOfThis();
                long internalId = this.InternalId;
                long constantSizeInBytes1 = thisSize + SizeCalc.SizeOf(internalId);
                Guid id = this.Id;
                long constantSizeInBytes2 = constantSizeInBytes1 + SizeCalc.SizeOf(id);
                int version = this.Version;
                long constantSizeInBytes3 = constantSizeInBytes2 + SizeCalc.SizeOf(version);
                long parentId = this.ParentId;
                long constantSizeInBytes4 = constantSizeInBytes3 + SizeCalc.SizeOf(parentId);
                long rootId = this.RootId;
                long constantSizeInBytes5 = constantSizeInBytes4 + SizeCalc.SizeOf(rootId);
                int documentIndex = this.DocumentIndex;
                long constantSizeInBytes6 = constantSizeInBytes5 + SizeCalc.SizeOf(documentIndex);
                bool locked = this.Locked;
                long constantSizeInBytes7 = constantSizeInBytes6 + SizeCalc.SizeOf(locked);
                int repeatedVersion = Version;
                long constantSizeInBytes8 = constantSizeInBytes7 + SizeCalc.SizeOf(repeatedVersion);
                double typeVersion = TypeVersion;
                long constantSizeInBytes9 = constantSizeInBytes8 + SizeCalc.SizeOf(typeVersion);
                short schemaVersion = SchemaVersion;
                return constantSizeInBytes9 + SizeCalc.SizeOf(schemaVersion);
            }

            /// <summary>
            /// Reads the backing fields rather than the payload properties. An unset payload is
            /// therefore passed to SizeOf as null, and the shared default arrays are not counted
            /// toward this row.
            /// </summary>
            public long GetVariableSizeInBytes()
            {
                return SizeCalc.SizeOf(LockedAt) + SizeCalc.SizeOf(LockedBy) + SizeCalc.SizeOf(CreatedAt) + SizeCalc.SizeOf(LastAccessedAt) +
                    SizeCalc.SizeOf(TypeName) + SizeCalc.SizeOf(TypeId) + SizeCalc.SizeOf(_plainProps) + SizeCalc.SizeOf(_binaryObjects) +
                    SizeCalc.SizeOf(_fields) + SizeCalc.SizeOf(_pages) + SizeCalc.SizeOf(_textExtensions) + SizeCalc.SizeOf(FinishedAt);
            }

            /// <summary>
            /// Both start at 1 for every new row and are included in the constant size.
            /// </summary>
            public int Version { get; set; } = 1;

            public short SchemaVersion { get; set; } = 1;
        }
    }
}
