// Stand-in for the native document engine (see EngineObject.cs): the text helpers that import dialogs preview a
// dictionary or database text file with: a reader of its lines (lower-cased when ConvertToLower is set) and a
// filter that splits a line into its fields at the delimiter characters, after taking out the characters to remove.
using System.Collections.Generic;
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
            reader = new StreamReader(Text, true);
        }

        public override void Close()
        {
            reader?.Dispose();
            reader = null;
        }

        /// <summary>The next line; an empty string after the last one.</summary>
        public override string ReadNextLine
        {
            get
            {
                string line = reader?.ReadLine();
                if (line == null) return string.Empty;
                return ConvertToLower ? line.ToLowerInvariant() : line;
            }
        }
    }

    internal partial class CscRecordFilterClass
    {
        private readonly List<KeyValuePair<string, string>> substitutions = new List<KeyValuePair<string, string>>();

        public override void AddSubstitutionPair(string SearchText, string ReplaceText)
        {
            substitutions.Add(new KeyValuePair<string, string>(SearchText, ReplaceText));
        }

        /// <summary>The fields, as a string array in a VARIANT (an array return does not cross Mono's COM interop).</summary>
        public override object SplitLine(string Buffer)
        {
            string line = Buffer ?? string.Empty;
            foreach (char c in RemoveChars ?? string.Empty) line = line.Replace(c.ToString(), string.Empty);
            foreach (var pair in substitutions) line = line.Replace(pair.Key, pair.Value);
            if (ConvertToLower) line = line.ToLowerInvariant();
            string delimiters = DelimiterChars ?? string.Empty;
            string[] fields = delimiters.Length == 0 ? new[] { line } : line.Split(delimiters.ToCharArray());
            if (HandleQuotes) fields = fields.Select(f => f.Trim('"')).ToArray();
            return KeepEmptyFields ? fields : fields.Where(f => f.Length > 0).ToArray();
        }
    }
}
