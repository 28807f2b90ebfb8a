// Stand-in for the native document engine: a database takes its fields from the first line of its import file, split
// at the field delimiters: their count, and their names where that line is the caption (else Field0, Field1, ...);
// with no import file there is nothing to count. A database or dictionary imported from a text file names that file as
// its text file.
// An associative search database takes its columns so from its CSV import file (fields delimited by commas, semicolons
// or tabs).
// (Its lines are read and split by the text reader and record filter of TextImport.cs.)
using System.IO;
using System.Linq;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscDatabaseClass
    {
        public override int DetectFieldCount(string FieldDelimiter)
        {
            string[] fields = FirstLineNames(ImportFilename, FieldDelimiter, FirstLineIsCaption);
            FieldCount = fields.Length;
            for (int i = 0; i < fields.Length; i++) set_FieldName(i, fields[i]);
            return fields.Length;
        }

        public override void ImportDatabase(bool ForceUpdate)
        {
            base.ImportDatabase(ForceUpdate);
            if (File.Exists(ImportFilename)) Values["TextFilename"] = ImportFilename;
        }

        /// <summary>The names of the fields of a file's first line, split at the delimiters: the line's own where it is
        /// the caption, else Field0, Field1, ...; none where no file is named or it has no line.</summary>
        internal static string[] FirstLineNames(string fileName, string delimiters, bool firstLineIsCaption)
        {
            string first = string.IsNullOrEmpty(fileName) ? null : File.ReadLines(fileName).FirstOrDefault();
            string[] fields = first == null ? new string[0] : first.Split((delimiters ?? string.Empty).ToCharArray());
            return fields.Select((field, i) => firstLineIsCaption ? field : "Field" + i).ToArray();
        }
    }

    internal partial class CscDictionaryClass
    {
        public override void ImportDictionary()
        {
            base.ImportDictionary();
            if (File.Exists(ImportFilename)) Values["TextFilename"] = ImportFilename;
        }
    }

    internal partial class CscAssociativeSearchDatabaseClass
    {
        public override void ImportColumnNames()
        {
            string[] columns = CscDatabaseClass.FirstLineNames(ImportFilename, ",;\t", FirstLineContainsCaptions);
            Values["ColumnCount"] = columns.Length;
            for (int i = 0; i < columns.Length; i++) SetIndexed("ColumnName", new object[] { i }, columns[i]);
        }

        public override string ColumnName(int Index) => GetIndexed<string>("ColumnName", new object[] { Index });
    }
}
