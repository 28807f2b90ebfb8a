using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel
{
    /// <summary>
    /// One row of the BinaryObject table: where a binary's content lies (a file path, or the id of
    /// its SQL Server content) and how it is kept (ContentSource, the data layer's
    /// BinaryContentSource value). Id is the destination identity, given when a document or folder
    /// takes the binary.
    /// </summary>
    internal static class DestinationBinaryData
    {
        public static Row GetNewRow()
        {
            return new Row();
        }

        public class Row : ISize
        {
            public long Id { get; set; }

            public string SessionId { get; set; }

            public string ContentReference { get; set; }

            public ushort ContentSource { get; set; }

            public long Length { get; set; }

            public string MimeType { get; set; }

            public long GetConstantSizeInBytes()
            {
                return SizeCalc.SizeOfThis() + SizeCalc.SizeOf(Id) + SizeCalc.SizeOf(ContentSource) + SizeCalc.SizeOf(Length);
            }

            public long GetVariableSizeInBytes()
            {
                return SizeCalc.SizeOf(SessionId) + SizeCalc.SizeOf(ContentReference) + SizeCalc.SizeOf(MimeType);
            }
        }
    }
}
