/*
 * Reads lines from text files at byte offsets and returns, for each line, its own start offset and
 * the start offset of the next line, so a caller can page through a file and jump back to any line
 * later. Unless the caller passes an encoding, the file's byte order mark chooses it, with
 * windows-1252 when no mark matches. Instance methods use a reader kept open from Open until
 * Close, Dispose or the finalizer, while the static methods open and close the file on each call.
 * Most methods also return a StatisticsTiming that separates I/O time from total time.
 */
#region

using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;
using Galtarix.QUANODOR.Shared.Statistics;

#endregion

namespace Galtarix.QUANODOR.Shared
{
    public class TextReader : IDisposable
    {
        /// <summary>
        /// Number of characters, not bytes, read per block in the multi-line read; it is static and
        /// writable, so a change affects every reader in the process.
        /// </summary>
        public static int BufferSize = 1024;
        /// <summary>
        /// GetEncoding returns this when the first bytes match no known mark, so a UTF-8 file
        /// without a mark is decoded as windows-1252.
        /// </summary>
        public static Encoding DefaultFileEncoding = Encoding.GetEncoding("windows-1252");

        /// <summary>
        /// Set by Open and cleared by Close; the instance reads throw when it is null, which is how
        /// they detect a reader that was never opened or was closed.
        /// </summary>
        private FileStream _fileStream;

        /// <summary>
        /// Wraps _fileStream, and closing it closes the file too; Close leaves this reference in
        /// place, so after closing it is the _fileStream check that fails.
        /// </summary>
        private StreamReader _streamReader;

        /// <summary>
        /// Makes the instance reads lower-case the returned text; byte offsets are still counted
        /// from the original characters, so they stay valid either way.
        /// </summary>
        public bool IgnoreCharacterCase;

        /// <summary>
        /// Path given to the last successful Open; null before then and after Close.
        /// </summary>
        public string FilePath { get; private set; }

        /// <summary>
        /// Opens filePath for the instance reads and replaces any earlier file. A null fileEncoding
        /// means the encoding is taken from the byte order mark. IoTimeSpan leaves out the time
        /// spent detecting the encoding, while OperationTimeSpan covers the whole call.
        /// </summary>
        public void Open(string filePath, Encoding fileEncoding, out StatisticsTiming statisticsTiming)
        {
            // An empty path is rejected as well, even though the exception type says null.
            if (string.IsNullOrEmpty(filePath)) throw new ArgumentNullException("filePath", MethodBase.GetCurrentMethod().Name);

            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            // Closing the old reader also closes its file stream, so reopening does not keep the
            // previous file open.
            if (_streamReader != null) _streamReader.Close();
            _fileStream = null;
            _fileStream = File.OpenRead(filePath);

            StatisticsTiming fileEncodingStatisticsTiming;
            if (fileEncoding == null)
            {
                // GetEncoding puts the stream back at its starting offset, which is zero here, so
                // the reader below begins at the first byte.
                fileEncoding = GetEncoding(_fileStream, out fileEncodingStatisticsTiming);
            }
            else
            {
                fileEncodingStatisticsTiming = new StatisticsTiming();
            }

            // This constructor still looks for a byte order mark on the first read, so a mark in
            // the file can switch the reader to a different encoding than the one passed.
            _streamReader = new StreamReader(_fileStream, fileEncoding);
            FilePath = filePath;

            statisticsTiming = new StatisticsTiming
            {
                IoTimeSpan = timer.Elapsed - fileEncodingStatisticsTiming.OperationTimeSpan,
                OperationTimeSpan = timer.Elapsed
            };
        }

        /// <summary>
        /// The forms below detect the file encoding and leave out the statistics timing.
        /// </summary>
        public void Open(string filePath)
        {
            StatisticsTiming statisticsTiming;
            Open(filePath, null, out statisticsTiming);
        }

        /// <summary>
        /// Uses the open reader and IgnoreCharacterCase, so Open must have run first.
        /// </summary>
        public List<TextFileLine> GetLines(int count, long position)
        {
            StatisticsTiming statisticsTiming;
            return GetLines(count, position, out statisticsTiming);
        }

        /// <summary>
        /// Opens the file, detects its encoding, reads and closes it on every call.
        /// </summary>
        public static List<TextFileLine> GetLines(string filePath, int count, long position, bool convertToLowerCase)
        {
            StatisticsTiming statisticsTiming;
            return GetLines(filePath, count, position, convertToLowerCase, null, out statisticsTiming);
        }

        public static string GetLine(string filePath, long position)
        {
            StatisticsTiming statisticsTiming;
            return GetLine(filePath, position, false, null, out statisticsTiming);
        }

        public void Close()
        {
            if (_streamReader != null)
                _streamReader.Close();
            // Clearing only the stream field is enough to make later instance reads throw until
            // Open runs again.
            _fileStream = null;
            FilePath = null;
        }

        public string GetLine(long position, out StatisticsTiming statisticsTiming)
        {
            if (_streamReader == null) throw new ArgumentNullException("_streamReader", MethodBase.GetCurrentMethod().Name);
            if (_fileStream == null) throw new ArgumentNullException("_fileStream", MethodBase.GetCurrentMethod().Name);

            var line = GetLine(_streamReader, position, IgnoreCharacterCase, out statisticsTiming);

            return line;
        }

        /// <summary>
        /// Reads one line that starts at byte offset position, which should be a line start such as
        /// an offset returned by GetLines. Returns null at or past the end of the file, and an
        /// empty string for an empty line.
        /// </summary>
        public static string GetLine(StreamReader streamReader, long position, bool convertToLowerCase, out StatisticsTiming statisticsTiming)
        {
            if (streamReader == null) throw new ArgumentNullException("streamReader", MethodBase.GetCurrentMethod().Name);

            statisticsTiming = new StatisticsTiming();

            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            // Moving the base stream alone would leave characters still buffered from the old
            // offset; discarding them makes ReadLine decode from the new offset.
            streamReader.BaseStream.Position = position;
            streamReader.DiscardBufferedData();
            var line = streamReader.ReadLine();

            statisticsTiming.IoTimeSpan = timer.Elapsed;

            // Empty lines and end-of-file return early, so OperationTimeSpan is not filled in for
            // them.
            if (string.IsNullOrEmpty(line))
            {
                return line;
            }

            var outLine = convertToLowerCase ? line.ToLower() : line;
            statisticsTiming.OperationTimeSpan = timer.Elapsed;

            return outLine;
        }
        public static string GetLine(string filePath, long position, bool convertToLowerCase, Encoding fileEncoding, out StatisticsTiming statisticsTiming)
        {
            if (filePath == null) throw new ArgumentNullException("filePath", MethodBase.GetCurrentMethod().Name);

            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            string line;
            StatisticsTiming fileEncodingStatisticsTiming;
            using (var fileStream = File.OpenRead(filePath))
            {
                if (fileEncoding == null)
                {
                    fileEncoding = GetEncoding(fileStream, out fileEncodingStatisticsTiming);
                }
                else
                {
                    fileEncodingStatisticsTiming = new StatisticsTiming();
                }

                using (var streamReader = new StreamReader(fileStream, fileEncoding))
                {
                    line = GetLine(streamReader, position, convertToLowerCase, out statisticsTiming);
                }
            }

            // IoTimeSpan adds the detection I/O to the seek and read time, and OperationTimeSpan
            // covers the whole call, opening the file included.
            statisticsTiming = new StatisticsTiming
            {
                IoTimeSpan = fileEncodingStatisticsTiming.IoTimeSpan + statisticsTiming.IoTimeSpan,
                OperationTimeSpan = timer.Elapsed
            };

            return line;
        }

        public List<TextFileLine> GetLines(int count, long position, out StatisticsTiming statisticsTiming)
        {
            if (_streamReader == null) throw new ArgumentNullException("_streamReader", MethodBase.GetCurrentMethod().Name);
            if (_fileStream == null) throw new ArgumentNullException("_fileStream", MethodBase.GetCurrentMethod().Name);

            var lines = GetLines(_streamReader, count, position, IgnoreCharacterCase, out statisticsTiming);

            return lines;
        }

        /// <summary>
        /// Returns up to count lines starting at byte offset filePosition, which must be the start
        /// of a line. Characters are read in blocks of BufferSize and split on \r\n, a lone \r or a
        /// lone \n. Each character is re-encoded to count its bytes, so every TextFileLine carries
        /// its own start offset and the offset of the following line, or -1 when nothing follows;
        /// passing that offset back in continues where this call stopped.
        /// </summary>
        public static List<TextFileLine> GetLines(StreamReader streamReader, int count, long filePosition, bool convertToLowerCase, out StatisticsTiming statisticsTiming)
        {
            if (streamReader == null) throw new ArgumentNullException("streamReader", MethodBase.GetCurrentMethod().Name);

            var ioTimeSpan = new TimeSpan();

            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();


            // Start offset of the first line returned. The stream itself is still positioned at
            // filePosition; the reader removes the BOM on its first read from zero, and a BOM
            // character returned by a later read is skipped below.
            long curPosition = filePosition;
            // At offset zero the first line starts after the mark: for a reader set to UTF-8 the
            // recorded start is 3, while for windows-1252 the preamble is empty and the start
            // stays 0.
            if (filePosition == 0)
            {
                // If start position is 0, skip BOM. 
                var fileBomSize = streamReader.CurrentEncoding.GetPreamble().Length;
                curPosition = fileBomSize;
            }
            
            streamReader.BaseStream.Position = filePosition;
            var t1 = timer.Elapsed;

            streamReader.DiscardBufferedData();

            // Separator widths in bytes are 1 for UTF-8 and windows-1252, 2 for UTF-16 and 4 for
            // UTF-32, taken from the encoding in effect before the first read.
            var lineSeparatorNByteCount = streamReader.CurrentEncoding.GetByteCount("\n");
            var lineSeparatorRByteCount = streamReader.CurrentEncoding.GetByteCount("\r");

            var t2 = timer.Elapsed;
            ioTimeSpan += t2 - t1;

            var fileLines = new List<TextFileLine>(count);
            var line = new StringBuilder(1024);
            // Set when a block ends on \r, so that a \n at the start of the next block is counted
            // as part of the same separator and not as an empty line.
            var endOfLineIsLineSeparatorR = false;
            var block = new char[BufferSize];
            int blockSize;
            // True only at offset zero with an encoding that has a preamble, which lets one
            // leading mark character be dropped.
            var skipBomCharacter = curPosition != filePosition;
            Encoder characterEncoder = null;
            byte[] characterBytes = null;
            // newFilePosition is the byte offset just past the last character consumed, while
            // curPosition stays at the start of the line being built until a separator ends it.
            var newFilePosition = curPosition;
            while (true)
            {
                t1 = timer.Elapsed;
                // ReadBlock keeps reading until the buffer is full or the stream ends, so a short
                // block means end of file.
                blockSize = streamReader.ReadBlock(block, 0, BufferSize);
                t2 = timer.Elapsed;
                ioTimeSpan += t2 - t1;

                if (blockSize == 0) break;
                if (characterEncoder == null)
                {
                    // Created after the first read, which may change CurrentEncoding.
                    characterEncoder = streamReader.CurrentEncoding.GetEncoder();
                    // With flush false the encoder holds a high surrogate, emits no bytes for it
                    // and writes the whole pair's bytes with the low surrogate, so offsets stay
                    // right even when a pair spans two blocks.
                    characterBytes = new byte[streamReader.CurrentEncoding.GetMaxByteCount(2)];
                }

                int blockPosition;
                // Completes a \r\n split across blocks. With the default BufferSize, for example,
                // \r is at index 1023 and \n at index 0 of the next block; the bytes of \n are
                // added to the previous line's NextLinePosition, and the next line starts after
                // them.
                if (endOfLineIsLineSeparatorR && block[0] == '\n')
                {
                    blockPosition = 1;
                    newFilePosition += lineSeparatorNByteCount;
                    curPosition = newFilePosition;
                    fileLines[fileLines.Count - 1].NextLinePosition = newFilePosition;
                }
                else
                {
                    // A reader that has already read once returns the BOM as a character.
                    blockPosition = skipBomCharacter && block[0] == '\uFEFF' ? 1 : 0;
                }
                endOfLineIsLineSeparatorR = false;
                skipBomCharacter = false;

                // Stops at the end of the block or once count lines are collected; characters left
                // in the block are dropped, because the last NextLinePosition already says where
                // to resume.
                for (; blockPosition < blockSize && fileLines.Count < count; blockPosition++)
                {
                    // A lone \r ends a line just as \r\n does. A \r that is the last character of
                    // the block cannot see its partner yet, so the flag defers that decision to
                    // the next block.
                    if (block[blockPosition] == '\r')
                    {
                        newFilePosition += lineSeparatorRByteCount;
                        if (blockPosition == blockSize - 1)
                        {
                            endOfLineIsLineSeparatorR = true;
                        }
                        else
                        {
                            if (block[blockPosition + 1] == '\n')
                            {
                                blockPosition++;
                                newFilePosition += lineSeparatorNByteCount;
                            }
                        }
                        // -1 marks a separator that ends at or past the end of the file, meaning
                        // no line follows.
                        var nextLinePosition = newFilePosition < streamReader.BaseStream.Length ? newFilePosition : -1;
                        fileLines.Add(new TextFileLine(line.ToString(), curPosition, nextLinePosition));
                        line.Clear();
                        curPosition = newFilePosition;
                    }
                    else if (block[blockPosition] == '\n')
                    {
                        newFilePosition += lineSeparatorNByteCount;
                        // Example in windows-1252: in the 3-byte file a\nb the line a starts at 0
                        // with next offset 2, and b is added after the loop at 2 with -1. In the
                        // 2-byte file a\n the separator reaches the file length, so next is -1.
                        var nextLinePosition = newFilePosition < streamReader.BaseStream.Length ? newFilePosition : -1;
                        fileLines.Add(new TextFileLine(line.ToString(), curPosition, nextLinePosition));
                        line.Clear();
                        curPosition = newFilePosition;
                    }
                    else
                    {
                        // Counts the encoded bytes of this character before any lower-casing, for
                        // example 1 for é in windows-1252 and 2 in UTF-8, so the offsets match the
                        // file.
                        newFilePosition += characterEncoder.GetBytes(block, blockPosition, 1, characterBytes, 0, false);
                        line.Append(convertToLowerCase ? char.ToLower(block[blockPosition]) : block[blockPosition]);
                    }
                }

                // A full block may have more text behind it, so reading continues; a short block
                // means the file has ended.
                if (fileLines.Count < count)
                {
                    if (blockSize == BufferSize) continue;
                }

                // Once count lines are collected or the file has ended, the loop stops, unless the
                // block ended on \r; then one more block is read just to absorb a following \n.
                if (!endOfLineIsLineSeparatorR) break;
            }
            // Text after the last separator becomes a final line with next offset -1; a file that
            // ends in a separator gets no empty last line.
            if (line.Length > 0 && fileLines.Count < count)
            {
                fileLines.Add(new TextFileLine(line.ToString(), curPosition, -1));
            }

            // IoTimeSpan counts only the seek, the buffer discard and the block reads.
            statisticsTiming = new StatisticsTiming
            {
                IoTimeSpan = ioTimeSpan,
                OperationTimeSpan = timer.Elapsed
            };

            return fileLines;
        }

        public static List<TextFileLine> GetLines(string filePath, int count, long position, bool convertToLowerCase, Encoding fileEncoding, out StatisticsTiming statisticsTiming)
        {
            if (filePath == null) throw new ArgumentNullException("filePath", MethodBase.GetCurrentMethod().Name);

            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            List<TextFileLine> lines;
            StatisticsTiming fileEncodingStatisticsTiming;
            using (var fileStream = File.OpenRead(filePath))
            {
                if (fileEncoding == null)
                {
                    fileEncoding = GetEncoding(fileStream, out fileEncodingStatisticsTiming);
                }
                else
                {
                    fileEncodingStatisticsTiming = new StatisticsTiming();
                }
                
                using (var streamReader = new StreamReader(fileStream, fileEncoding))
                {
                    lines = GetLines(streamReader, count, position, convertToLowerCase, out statisticsTiming);
                }
            }

            // Adds the encoding-detection I/O to the read I/O; OperationTimeSpan spans everything,
            // opening the file included.
            statisticsTiming = new StatisticsTiming
            {
                IoTimeSpan = fileEncodingStatisticsTiming.IoTimeSpan + statisticsTiming.IoTimeSpan,
                OperationTimeSpan = timer.Elapsed
            };

            return lines;
        }

        /// <summary>
        /// Gets the file BOM size.
        /// </summary>
        /// <param name="stream">The stream.</param>
        /// <returns>The file BOM size.</returns>
        public static int GetFileBomSize(Stream stream)
        {
            // Entries are checked in order and the first match wins, so FF FE 00 00 comes before
            // FF FE.
            var fileBoms = new List<byte[]>
                       {
                           new byte[] { 0xEF, 0xBB, 0xBF }, // UTF8
                           new byte[] { 0xFE, 0xFF }, // UTF-16 BE
                           new byte[] { 0xFF, 0xFE, 0x00, 0x00 }, // UTF-32 LE
                           new byte[] { 0xFF, 0xFE }, // UTF-16 LE
                           new byte[] { 0x00, 0x00, 0xFE, 0xFF }, // UTF-32 BE (an unusual encoding)
                           new byte[] { 0x2B, 0x2F, 0x76, 0x38 }, // UTF-7
                           new byte[] { 0x2B, 0x2F, 0x76, 0x39 }, // UTF-7
                           new byte[] { 0x2B, 0x2F, 0x76, 0x2B }, // UTF-7
                           new byte[] { 0x2B, 0x2F, 0x76, 0x2F }, // UTF-7
                       };

            // The caller's position is saved and then restored in finally, so the stream must
            // support seeking, and it is left where it was even if the read throws.
            var currentStreamPosition = stream.Position;
            try
            {
                stream.Position = 0;
                var pattern = new byte[5];
                // Bytes that are not filled stay zero; an empty stream matches no entry and gives
                // 0.
                stream.Read(pattern, 0, 5);

                // Returns the length of the first entry whose bytes all match the start of the
                // file, for example 3 for EF BB BF.
                foreach (var fileBom in fileBoms)
                {
                    var found = true;
                    for (var i = 0; i < fileBom.Length; i++)
                    {
                        if (pattern[i] != fileBom[i])
                        {
                            found = false;
                            break;
                        }
                    }
                    if (found)
                    {
                        var bomSize = fileBom.Length;
                        return bomSize;
                    }
                }
            }
            finally
            {
                stream.Position = currentStreamPosition;
            }

            return 0;
        }
        public static int GetFileBomSize(string filePath)
        {
            using (var stream = File.OpenRead(filePath))
            {
                return GetFileBomSize(stream);
            }
        }

        /// <summary>
        /// Gets the encoding from BOM.
        /// </summary>
        /// <param name="stream">The stream.</param>
        /// <returns>The file character encoding.</returns>
        public static Encoding GetEncoding(Stream stream, out StatisticsTiming statisticsTiming)
        {
            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            // Dictionary order is not guaranteed by contract, but entries enumerate in insertion
            // order here, so the UTF-32 LE BOM is listed before the UTF-16 LE BOM it starts with.
            var fileEncodings = new Dictionary<byte[], Encoding>
                                {
                                    {                                        new byte[] {0xEF, 0xBB, 0xBF}, Encoding.UTF8                                                                        },
                                    {                                        new byte[] {0xFE, 0xFF}, new UnicodeEncoding(true, true)                                                                        },
                                    {                                        new byte[] {0xFF, 0xFE, 0x00, 0x00}, new UTF32Encoding(false, true)                                                                        },
                                    {                                        new byte[] {0xFF, 0xFE}, new UnicodeEncoding(false, true)                                                                        },
                                    {                                        new byte[] {0x00, 0x00, 0xFE, 0xFF}, new UTF32Encoding(true, true)                                                                        },
                                    {                                        new byte[] {0x2B, 0x2F, 0x76, 0x38}, Encoding.UTF7                                                                        },
                                    {                                        new byte[] {0x2B, 0x2F, 0x76, 0x39}, Encoding.UTF7                                                                        },
                                    {                                        new byte[] {0x2B, 0x2F, 0x76, 0x2B}, Encoding.UTF7                                                                        },
                                    {                                        new byte[] {0x2B, 0x2F, 0x76, 0x2F}, Encoding.UTF7                                                                        }
                                };

            // Only the seek and read below count as I/O. The position is restored before matching,
            // so a reader built on this stream starts where the stream was.
            var currentStreamPosition = stream.Position;
            var setIoTimerSpan = timer.Elapsed;
            byte[] pattern;
            try
            {
                stream.Position = 0;
                pattern = new byte[5];
                stream.Read(pattern, 0, 5);
            }
            finally
            {
                stream.Position = currentStreamPosition;
            }
            statisticsTiming = new StatisticsTiming
            {
                IoTimeSpan = timer.Elapsed - setIoTimerSpan
            };

            // Uses the same first-match rule as GetFileBomSize. The UTF-16 and UTF-32 encodings
            // are built to include their mark in GetPreamble, which GetLines uses to find the
            // start of the first line.
            foreach (var fileEncoding in fileEncodings)
            {
                var found = true;
                var bom = fileEncoding.Key;
                for (var i = 0; i < bom.Length; i++)
                {
                    if (pattern[i] != bom[i])
                    {
                        found = false;
                        break;
                    }
                }
                if (found)
                {
                    statisticsTiming.OperationTimeSpan = timer.Elapsed;
                    var encoding = fileEncoding.Value;
                    return encoding;
                }
            }

            statisticsTiming.OperationTimeSpan = timer.Elapsed;
            return DefaultFileEncoding;
        }

        /// <summary>
        /// Gets the encoding from BOM.
        /// </summary>
        /// <param name="filePath">The file path.</param>
        /// <returns>The file character encoding.</returns>
        public static Encoding GetEncoding(string filePath, out StatisticsTiming statisticsTiming)
        {
            var timer = new System.Diagnostics.Stopwatch();
            timer.Start();

            Encoding encoding;
            using (var fileStrem = File.OpenRead(filePath))
            {
                encoding = GetEncoding(fileStrem, out statisticsTiming);
            }
            // Adds the time outside the inner call, opening and closing the file, to IoTimeSpan.
            // Example: 5 ms in total, with 2 ms inside of which 1 ms is I/O, gives IoTimeSpan 4 ms
            // and OperationTimeSpan 5 ms.
            statisticsTiming.IoTimeSpan += timer.Elapsed - statisticsTiming.OperationTimeSpan;
            statisticsTiming.OperationTimeSpan = timer.Elapsed;

            return encoding;
        }

        ~TextReader()
        {
            Close();
        }

        /// <summary>
        /// Runs Close, so the reader can be used in a using block.
        /// </summary>
        public void Dispose()
        {
            Close();
        }
    }
}
