// Stand-in for the native document engine: reading the text file of a database. A text reader gives the lines of the
// file it opened one by one (an empty text after the last, lower case where it converts); a record filter splits a
// line at its delimiter characters (empty fields dropped unless it keeps them, the characters to remove taken out,
// lower case where it converts); a database counts the fields of the first line of its import file.
using System;
using System.IO;
using System.Linq;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscTextReaderClass
    {
        private StreamReader reader;

        public override void Open(string Text)
        {
            Close();
            reader = new StreamReader(Text);
        }

        public override void Close()
        {
            reader?.Dispose();
            reader = null;
        }

        public override string ReadNextLine
        {
            get
            {
                string line = reader?.ReadLine() ?? string.Empty;
                return ConvertToLower ? line.ToLowerInvariant() : line;
            }
        }
    }

    internal partial class CscRecordFilterClass
    {
        public override object SplitLine(string Buffer)
        {
            string text = new string((Buffer ?? string.Empty).Where(c => (RemoveChars ?? string.Empty).IndexOf(c) < 0).ToArray());
            if (ConvertToLower) text = text.ToLowerInvariant();
            var fields = text.Split((DelimiterChars ?? string.Empty).ToCharArray());
            return KeepEmptyFields ? fields : fields.Where(f => f.Length > 0).ToArray();
        }
    }

    internal partial class CscDatabaseClass
    {
        public override int DetectFieldCount(string FieldDelimiter)
        {
            string first = File.ReadLines(ImportFilename).FirstOrDefault();
            return first == null ? 0 : first.Split((FieldDelimiter ?? string.Empty).ToCharArray()).Length;
        }
    }
}
