/*
 * Describes one destination folder record as a mutable Row, plus a size estimate through ISize.
 * Its three serialized payload columns fall back to defaults that are serialized once when the
 * type is first used and then shared by every row. GetNewRow sets only the identifiers, and the
 * caller assigns the remaining members.
 */
using Galtarix.CEBPM.DataLayer.Implementation.Model;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;
using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel
{
    internal class DestinationFolder
    {
        /// <summary>
        /// If one of these serializations throws, the type initializer fails and DestinationFolder
        /// cannot be used at all.
        /// </summary>
        private static readonly byte[] DefaultProps = Utils.SerializeToBytes(FolderPlainPropertiesData.CreateForNewFolder());
        private static readonly byte[] DefaultBinRefs = Utils.SerializeToBytes(new FolderBinaryReferences());
        private static readonly byte[] DefaultFields = Utils.SerializeToBytes(new FieldsCollection());

        /// <summary>
        /// The new row has default values for everything except InternalId and Id, with Version and
        /// SchemaVersion starting at 1.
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
            /// A null field means the property returns the shared default, so rows without their
            /// own payload allocate nothing for it.
            /// </summary>
            private byte[] _binaryObjects;
            private byte[] _fields;
            private byte[] _plainProps;

            public long InternalId { get; set; }

            public Guid Id { get; set; }

            public long ParentId { get; set; }

            public long RootId { get; set; }

            public int FolderIndex { get; set; }

            public bool Locked { get; set; }

            public string LockedBy { get; set; }

            public DateTime? LockedAt { get; set; }

            public DateTime? CreatedAt { get; set; }

            public string CreatedBy { get; set; }

            public DateTime? LastAccessedAt { get; set; }

            public string FolderTypeXml { get; set; }

            public byte[] PropertyBag
            {
                // Writing null restores the default. The default array is the same instance for
                // every unset row.
                get => _plainProps ?? DefaultProps;
                set => _plainProps = value;
            }

            public byte[] BinaryObjects
            {
                get => _binaryObjects ?? DefaultBinRefs;
                set => _binaryObjects = value;
            }

            public byte[] Fields
            {
                get => _fields ?? DefaultFields;
                set => _fields = value;
            }

            /// <summary>
            /// Adds the object's own size to the size of each fixed-width member. Strings, nullable
            /// dates and payload arrays are counted separately.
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
                int folderIndex = this.FolderIndex;
                long constantSizeInBytes6 = constantSizeInBytes5 + SizeCalc.SizeOf(folderIndex);
                bool locked = this.Locked;
                long constantSizeInBytes7 = constantSizeInBytes6 + SizeCalc.SizeOf(locked);
                int repeatedVersion = Version;
                long constantSizeInBytes8 = constantSizeInBytes7 + SizeCalc.SizeOf(repeatedVersion);
                short schemaVersion = SchemaVersion;
                return constantSizeInBytes8 + SizeCalc.SizeOf(schemaVersion);
            }

            /// <summary>
            /// Reads the backing fields, so shared defaults are not counted and an unset payload
            /// reaches SizeOf as null.
            /// </summary>
            public long GetVariableSizeInBytes()
            {
                return SizeCalc.SizeOf(LockedAt) + SizeCalc.SizeOf(LockedBy) + SizeCalc.SizeOf(CreatedAt) + SizeCalc.SizeOf(CreatedBy) +
                    SizeCalc.SizeOf(LastAccessedAt) + SizeCalc.SizeOf(FolderTypeXml) + SizeCalc.SizeOf(_plainProps) + SizeCalc.SizeOf(_binaryObjects) +
                    SizeCalc.SizeOf(_fields);
            }

            public int Version { get; set; } = 1;

            public short SchemaVersion { get; set; }  = 1;
        }
    }
}
