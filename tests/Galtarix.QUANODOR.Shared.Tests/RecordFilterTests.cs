/*
 * Tests two text tools. The first is a record filter that splits a delimited line into fields,
 * lowercases them, strips configured characters and applies substitution pairs. The second is a
 * text reader that reads a file's lines in chunks and records the byte position of each line, so
 * one line can be read again on its own. VendorFilter builds the filter most tests start from. The
 * file tests write temporary files with a byte order mark and delete them in finally.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using Galtarix.QUANODOR;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class RecordFilterTests
    {
        private static RecordFilter VendorFilter()
        {
            // Both ';' and ',' end a field, and '.' is stripped from every field before the
            // substitutions run.
            var filter = new RecordFilter { Delimiters = ";,", RemoveCharacters = "." };
            filter.AddSubstitutionString(new SubstitutionPair("Str", "strasse"));
            filter.AddSubstitutionString(new SubstitutionPair("gmbh", "gmbh"));
            return filter;
        }

        [Fact]
        public void DelimitedRecordSplitIntoFormattedFieldsWithSubstitutions()
        {
            // Traced: the first field is lowercased. The quoted part keeps its ';' and loses its
            // quotes, and 'Str.' loses the dot and then matches 'Str' despite the case, giving
            // 'strasse'. The two commas give an empty field. The result is four fields.
            List<string> fields = VendorFilter().SplitLine("Müller GmbH;\"Haupt-Str. 5; Hof\",,Köln");

            Assert.Equal(new List<string> { "müller gmbh", "haupt-strasse 5; hof", "", "köln" }, fields);
        }

        [Fact]
        public void WrongSubstitutionIndexAndMissingDelimiterAreRefused()
        {
            RecordFilter filter = VendorFilter();
            // The filter holds two pairs (indexes 0 and 1), so index 2 is past the end.
            // Assert.Throws demands exactly Exception, not a subclass.
            Assert.Throws<Exception>(() => filter.RemoveSubstitutionString(2));
            Assert.Throws<Exception>(() => filter.GetSubstitutionString(5));

            filter.Delimiters = "";
            // With no delimiters SplitLine throws instead of returning the line as one field.
            Assert.Throws<Exception>(() => filter.SplitLine("a;b"));
        }

        [Fact]
        public void SubstitutionWhoseSearchTextIsRemovedEntirelyIsLeftOut()
        {
            RecordFilter filter = VendorFilter();
            // Once '.' is stripped, this search text is empty. The expected fields show that the
            // pair changes nothing, and no 'dot' appears.
            filter.AddSubstitutionString(new SubstitutionPair("..", "dot"));

            Assert.Equal(new List<string> { "haupt-strasse 5", "köln" }, filter.SplitLine("Haupt-Str. 5;Köln"));
        }

        [Fact]
        public void SubstitutionWithAnAccentedLetterMatchesTheFieldWithTheTableOnAndOff()
        {
            RecordFilter filter = VendorFilter();
            filter.AddSubstitutionString(new SubstitutionPair("Köln", "cologne"));
            // This filter sets no Delimiters, yet it splits on ';' below, so ';' is among the
            // defaults.
            var transliterating = new RecordFilter { HandlePredefinedSubstitutionStrings = true };
            transliterating.AddSubstitutionString(new SubstitutionPair("Köln", "cologne"));

            Assert.Equal(new List<string> { "müller", "cologne" }, filter.SplitLine("Müller;Köln"));
            // With the predefined table on, 'ü' comes out as 'ue'. The accented pair still matches
            // and gives 'cologne' in both filters.
            Assert.Equal(new List<string> { "mueller", "cologne" }, transliterating.SplitLine("Müller;Köln"));
        }

        [Fact]
        public void DatabaseFileReadInChunksAndLinesFetchedAgainByPosition()
        {
            string file = Path.GetTempFileName();
            try
            {
                // UTF8Encoding(true) writes a three-byte byte order mark, which GetFileBomSize
                // reports so that reading starts after it.
                File.WriteAllText(file, "Name;City\r\nMüller;Köln\r\nSchmidt;Bonn\r\n", new UTF8Encoding(true));
                using (var reader = new TextReader { IgnoreCharacterCase = true })
                {
                    reader.Open(file);
                    // IgnoreCharacterCase makes the returned Line values lowercase.
                    List<TextFileLine> lines = reader.GetLines(10, TextReader.GetFileBomSize(file));

                    Assert.Equal(new[] { "name;city", "müller;köln", "schmidt;bonn" }, lines.ConvertAll(l => l.Line));
                    // Each line's NextLinePosition is the byte offset at which the following line
                    // starts.
                    Assert.Equal(lines[2].FilePosition, lines[1].NextLinePosition);
                    // The static GetLine reads the raw line at a byte offset and keeps its case.
                    Assert.Equal("Schmidt;Bonn", TextReader.GetLine(file, lines[2].FilePosition));
                }
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void LinePositionsRightForCharactersOutsideTheBasicPlaneAndForUtf32()
        {
            string file = Path.GetTempFileName();
            try
            {
                File.WriteAllText(file, "Name\U0001F600;City\r\nMüller;Köln\r\n", new UTF8Encoding(true));
                using (var reader = new TextReader())
                {
                    reader.Open(file);
                    // The start offset is 0 although the file has a byte order mark; the mark is
                    // skipped anyway.
                    List<TextFileLine> lines = reader.GetLines(10, 0);

                    // Positions count encoded bytes, not chars. The emoji is two C# chars but four
                    // UTF-8 bytes, so 3 + (4 + 4 + 5 + 2) = 18.
                    Assert.Equal(3 + Encoding.UTF8.GetByteCount("Name\U0001F600;City\r\n"), lines[1].FilePosition);
                    Assert.Equal("Müller;Köln", TextReader.GetLine(file, lines[1].FilePosition));
                    // read again from the start, the BOM is skipped again
                    Assert.Equal("Name\U0001F600;City", reader.GetLines(10, 0)[0].Line);
                }

                // UTF32Encoding(false, true) writes a little-endian file with a four-byte byte
                // order mark.
                File.WriteAllText(file, "Name;City\r\nMüller;Köln\r\n", new UTF32Encoding(false, true));
                Assert.Equal(4, TextReader.GetFileBomSize(file));
                Assert.Equal("Müller;Köln", TextReader.GetLines(file, 10, 4, false)[1].Line);
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
