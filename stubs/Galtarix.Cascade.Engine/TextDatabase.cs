// Stand-in for the native document engine: a database counts the fields of the first line of its import file (its
// lines are read and split by the text reader and record filter of TextImport.cs).
using System.IO;
using System.Linq;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscDatabaseClass
    {
        public override int DetectFieldCount(string FieldDelimiter)
        {
            string first = File.ReadLines(ImportFilename).FirstOrDefault();
            return first == null ? 0 : first.Split((FieldDelimiter ?? string.Empty).ToCharArray()).Length;
        }
    }
}
