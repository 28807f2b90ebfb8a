/*
 * Reference to one chunk stored in Azure Table storage, identified by partition key, row key and
 * chunk index, with helpers that write a list of references to one byte array and read it back.
 * For each reference, the binary layout is the two keys as length-prefixed BinaryWriter strings
 * followed by the index as a four-byte int. No count header is written, so reading stops when the
 * stream has no more data.
 */
namespace Galtarix.Reporting.Integration.Internal.AzureTransport
{
    using System;
    using System.Collections.Generic;
    using System.IO;

    /// <summary>
    /// Table storage reference
    /// </summary>
    [Serializable]
    class TableStorageRef
    {
        #region Constructor

        /// <summary>
        /// Both keys must be nonempty. ReadTableStorageReference also goes through this
        /// constructor, so empty keys in stored bytes raise ArgumentNullException while reading.
        /// </summary>
        public TableStorageRef(string partitionKey, string rowKey, int chunkIndex) {
            if (string.IsNullOrEmpty(partitionKey)) {
                throw new ArgumentNullException("partitionKey");
            }

            if (string.IsNullOrEmpty(rowKey)) {
                throw new ArgumentNullException("rowKey");
            }

            PartitionKey = partitionKey;
            RowKey = rowKey;
            ChunkIndex = chunkIndex;
        }

        #endregion
        #region Properties

        public string PartitionKey { get; private set; }

        public string RowKey { get; private set; }

        public int ChunkIndex { get; set; }
        #endregion

        #region Methods

        public static byte[] WriteTableReference(IList<TableStorageRef> tableStorageReferences) {
            using (var ms = new MemoryStream()) {
                using (var writer = new BinaryWriter(ms)) {
                    foreach (var @ref in tableStorageReferences) {
                        writer.Write(@ref.PartitionKey);
                        writer.Write(@ref.RowKey);
                        writer.Write(@ref.ChunkIndex);
                    }
                }
                return ms.ToArray();
            }
        }

        public static IList<TableStorageRef> ReadTableReferences(BinaryReader reader) {

            var tableReferences = new List<TableStorageRef>();
            var reference = ReadTableStorageReference(reader);
            while (reference != null) {
                tableReferences.Add(reference);
                reference = ReadTableStorageReference(reader);
            }
            return tableReferences;
        }

        private static TableStorageRef ReadTableStorageReference(BinaryReader reader) {
            // PeekChar returns -1 at the end of the stream, which marks the end of the list
            // because no count is stored.
            if (reader.PeekChar() == -1) {
                return null;
            }
                            
            var partitionKey = reader.ReadString();
            var rowKey = reader.ReadString();
            var chunkIndex = reader.ReadInt32();
            
            return new TableStorageRef(partitionKey, rowKey, chunkIndex);
        }
        #endregion
    }
}
