/*
 * Wraps a native RecordSearch pointer and writes crash reports. Explicit Dispose and the finalizer
 * both end in DisposeUnmanagedResources. CreateReportCrash appends one entry per call to a per-day
 * log file in the user's application data folder. An entry holds a timestamped header naming the
 * fuzzy index path, the exception text and the query's words.
 */
using Galtarix.Care2;
using FoX.Care2;
using System;
using System.Runtime.InteropServices;
using System.IO;

using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;


namespace Galtarix.Care2
{
    public partial class RecordSearch :IDisposable
    {
        unsafe FoX.Care2.RecordSearch* _pRecSearch;
        // store the fuzzy index file path during loading to display it in application log when an unhandled exception is raised
        private string _fuzzyIndexFilePath = null;

        #region Destructors

        ~RecordSearch()
        {
            Dispose(false);
        }

        private void ManagedDispose()
        {
            // No need to dispatch instance members
            DisposeUnmanagedResources();
        }

        private void UnmanagedDispose()
        {
            DisposeUnmanagedResources();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(Boolean freeManaged)
        {
            if (freeManaged)
            {
                ManagedDispose();
                return;
            }
            UnmanagedDispose();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        #region Others
        public void CreateReportCrash(Exception ex, Query query)
        {
            // %AppData%
            string outputFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            // now is already text, so the date format in the next line has no effect on it; the
            // file name is the local date followed by _QuanodorCrashReport.log.
            string now = DateTime.Now.ToString("yyyy-MM-dd");
            string filePath = Path.Combine(outputFolder, string.Format("{0:yyyy-MM-dd}_{1}", now, "QuanodorCrashReport.log"));

            FileStream fileStream = null;
            StreamWriter streamWriter = null;
            try
            {
                // Append creates the file if it is missing and writes after any earlier reports
                // from the same day. Open errors reach the caller once the finally block has run.
                fileStream = File.Open(filePath, FileMode.Append);
                streamWriter = new StreamWriter(fileStream);

                // A placeholder is used when no index path has been recorded.
                string fuzzyPath = _fuzzyIndexFilePath == null ? "fuzzy path not set" : _fuzzyIndexFilePath;

                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                var now2 = DateTime.Now;
                // Here the format is applied to a DateTime, so the header carries the time down to
                // the minute.
                sb.AppendLine(string.Format("{0:yyyy-MM-dd_HH.mm} - An unhandled exception occurred in fuzzy index: {1}",now2, fuzzyPath));
                // A null exception leaves out the exception text and keeps the header and query.
                if (ex != null)
                    sb.AppendLine(ex.ToString());
                sb.Append("   Query text:");

                // query must not be null. With zero words the line ends right after "Query text:",
                // and each word is followed by one space.
                for (UInt32 iWord = 0; iWord < query.GetQueryWordsCount(); ++iWord)
                {
                    string word = query.GetQueryWordByIndex(iWord);
                    sb.Append(word + " ");
                }
                streamWriter.WriteLine(sb.ToString());
                // The blank line separates this report from the next one appended.
                streamWriter.WriteLine();
                streamWriter.Flush();
            }
            finally
            {
                // Closing the writer also closes the stream, so the later stream close has no
                // further effect.
                if (streamWriter != null)
                    streamWriter.Close();
                if(fileStream != null)
                    fileStream.Close();
            }
        }
        #endregion
    }


}
