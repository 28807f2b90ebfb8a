// Stand-in for the native document engine: a database takes its fields from the first line of its import file, split
// at the field delimiters: their count, and their names where that line is the caption (else Field0, Field1, ...).
// (Its lines are read and split by the text reader and record filter of TextImport.cs.)
using System.IO;
using System.Linq;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscDatabaseClass
    {
        public override int DetectFieldCount(string FieldDelimiter)
        {
            string first = File.ReadLines(ImportFilename).FirstOrDefault();
            string[] fields = first == null ? new string[0] : first.Split((FieldDelimiter ?? string.Empty).ToCharArray());
            FieldCount = fields.Length;
            for (int i = 0; i < fields.Length; i++) set_FieldName(i, FirstLineIsCaption ? fields[i] : "Field" + i);
            return fields.Length;
        }
    }
}
