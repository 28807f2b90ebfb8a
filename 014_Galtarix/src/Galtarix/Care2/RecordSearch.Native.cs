using System;

namespace Galtarix.Care2
{
    /// <summary>
    /// The engine's record search over one database file: records are inserted item by item, fixed, saved, and
    /// searched with a query.
    /// </summary>
    public partial class RecordSearch
    {
        /// <summary>
        /// Opens the database file <paramref name="fileName"/> when <paramref name="load"/> is set, else starts an
        /// empty one that Save writes there.
        /// </summary>
        public unsafe RecordSearch(string fileName, bool option, bool load)
        {
            _fuzzyIndexFilePath = fileName;
            std.wstring file = default(std.wstring);
            try
            {
                Tools.ManagedStringToCareString(fileName, &file);
                _pRecSearch = FoX.Care2.RecordSearch.Create(&file, option, load);
            }
            finally
            {
                file.clear();
            }
        }

        public unsafe void InsertRecordHead(ulong recordId)
        {
            _pRecSearch->InsertRecordHead(recordId);
        }

        public unsafe void InsertItem(string text, uint field, eStrType stringType, bool option)
        {
            std.wstring item = default(std.wstring);
            try
            {
                Tools.ManagedStringToCareString(text, &item);
                _pRecSearch->InsertItem(&item, field, (FoX.Care2.eStrType)stringType, option);
            }
            finally
            {
                item.clear();
            }
        }

        public unsafe void InsertRecord()
        {
            _pRecSearch->InsertRecord();
        }

        public unsafe void FixateActive()
        {
            _pRecSearch->FixateActive();
        }

        public unsafe void Save(string fileName)
        {
            std.wstring file = default(std.wstring);
            try
            {
                Tools.ManagedStringToCareString(fileName, &file);
                _pRecSearch->Save(&file);
            }
            finally
            {
                file.clear();
            }
        }

        public unsafe uint GetRecCount(int dataSet)
        {
            return _pRecSearch->GetRecCount(dataSet);
        }

        /// <summary>
        /// Runs the query; a failing search is written to the crash report before it is thrown on.
        /// </summary>
        public unsafe ResultsStore SearchForRecord(Query query)
        {
            try
            {
                return new ResultsStore(_pRecSearch->GenerateMatches(query.GetFoxQuery()));
            }
            catch (Exception ex)
            {
                CreateReportCrash(ex, query);
                throw;
            }
        }

        private unsafe void DisposeUnmanagedResources()
        {
            if (_pRecSearch != null)
            {
                FoX.Care2.RecordSearch.Release(_pRecSearch);
                _pRecSearch = null;
            }
        }
    }
}
