// Stand-in for the engine's record search (FoX::Care2::RecordSearch): the records of one database, each an id
// (the record's position in the database's text file) with its items (text and field number), kept in a text file
// of its own; a search returns the records that contain the query's terms, best first.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace FoX.Care2
{
    public unsafe struct RecordSearch
    {
        internal class Record
        {
            internal ulong Id;
            internal List<KeyValuePair<uint, string>> Items = new List<KeyValuePair<uint, string>>();
        }

        internal class Records
        {
            internal List<Record> All = new List<Record>();
            internal List<Record> Inserted = new List<Record>();
            internal Record Current;
        }

        private IntPtr _records;

        private Records State
        {
            get { return (Records)NativeObject.State(_records); }
        }

        /// <summary>Opens the record file <paramref name="fileName"/> when <paramref name="load"/> is set, else starts empty.</summary>
        public static RecordSearch* Create(std.wstring* fileName, bool option, bool load)
        {
            var records = new Records();
            if (load)
                records.All = File.ReadAllLines(fileName->ToString(), Encoding.UTF8).Where(line => line.Length > 0).Select(ReadRecord).ToList();
            return NativeObject.New<RecordSearch>(records);
        }

        public static void Release(RecordSearch* search)
        {
            NativeObject.Delete(search);
        }

        public void InsertRecordHead(ulong id)
        {
            State.Current = new Record { Id = id };
        }

        public void InsertItem(std.wstring* text, uint field, eStrType type, bool key)
        {
            State.Current.Items.Add(new KeyValuePair<uint, string>(field, text->ToString()));
        }

        public void InsertRecord()
        {
            State.Inserted.Add(State.Current);
            State.Current = null;
        }

        /// <summary>The records inserted so far join the searched ones.</summary>
        public void FixateActive()
        {
            lock (State)
                State.All = State.All.Concat(State.Inserted).ToList();
            State.Inserted.Clear();
        }

        public uint GetRecCount(int dataSet)
        {
            return (uint)State.All.Count;
        }

        public void Save(std.wstring* fileName)
        {
            File.WriteAllLines(fileName->ToString(), State.All.Select(WriteRecord), Encoding.UTF8);
        }

        /// <summary>
        /// Scores each record by the share of the query's terms that one of its items contains (ignoring case; a term
        /// with a field number looks in that field only), keeps those at or above the query's threshold, best first,
        /// at most the query's maximum.
        /// </summary>
        public ResultsStore* GenerateMatches(CareQuery* query)
        {
            List<CareQuery.Term> terms = query->Terms;
            QueryParameters parameters = query->Parameters;
            var results = new List<ResultsStore.Result>();
            List<Record> records;
            lock (State)
                records = State.All;
            foreach (Record record in records)
            {
                var result = new ResultsStore.Result { RecordId = record.Id };
                for (int i = 0; i < terms.Count; i++)
                {
                    CareQuery.Term term = terms[i];
                    foreach (KeyValuePair<uint, string> item in record.Items)
                    {
                        if ((term.Field == 0 || term.Field == item.Key) && item.Value.IndexOf(term.Text, StringComparison.OrdinalIgnoreCase) >= 0)
                        {
                            result.WordEdges.Add(new EdgeItem((ushort)item.Key, term.Subfield, (ushort)i, term.Weight, (byte)Math.Min(term.Text.Length, 255), (byte)Math.Min(item.Value.Length, 255)));
                            break;
                        }
                    }
                }
                if (result.WordEdges.Count == 0)
                    continue;
                result.Score = (float)result.WordEdges.Count / terms.Count;
                foreach (var field in result.WordEdges.GroupBy(edge => edge.Field))
                    result.FieldEdges.Add(new EdgeItem(field.Key, 0, (ushort)field.Count(), field.Sum(edge => edge.QueryWeight), 0, 0));
                if (result.Score >= parameters.MinThreshold)
                    results.Add(result);
            }
            IEnumerable<ResultsStore.Result> best = results.OrderByDescending(result => result.Score);
            if (parameters.MaximumResults > 0)
                best = best.Take((int)Math.Min(parameters.MaximumResults, int.MaxValue));
            return ResultsStore.Create(best.ToList());
        }

        private static string WriteRecord(Record record)
        {
            return record.Id + string.Concat(record.Items.Select(item => "\t" + item.Key + "\t" + Escape(item.Value)));
        }

        private static Record ReadRecord(string line)
        {
            string[] parts = line.Split('\t');
            var record = new Record { Id = ulong.Parse(parts[0]) };
            for (int i = 1; i + 1 < parts.Length; i += 2)
                record.Items.Add(new KeyValuePair<uint, string>(uint.Parse(parts[i]), Unescape(parts[i + 1])));
            return record;
        }

        private static string Escape(string text)
        {
            return text.Replace("\\", "\\\\").Replace("\t", "\\t").Replace("\r", "\\r").Replace("\n", "\\n");
        }

        private static string Unescape(string text)
        {
            var result = new StringBuilder();
            for (int i = 0; i < text.Length; i++)
            {
                char c = text[i];
                if (c == '\\' && i + 1 < text.Length)
                {
                    c = text[++i];
                    c = c == 't' ? '\t' : c == 'r' ? '\r' : c == 'n' ? '\n' : c;
                }
                result.Append(c);
            }
            return result.ToString();
        }
    }
}
