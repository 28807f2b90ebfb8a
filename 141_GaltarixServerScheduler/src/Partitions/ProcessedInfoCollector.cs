/*
 * Keeps a sliding window of the last 100 processed-info entries and reports the pooled share of
 * processed pages across them.
 */
using System.Collections.Generic;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler.Partitions
{
    public class ProcessedInfoCollector
    {
		private const int MAX_SIZE = 100;

        private readonly LinkedList<ProcessedInfo> _collector = new LinkedList<ProcessedInfo>();

        public double ProcessedPageAverage
        {
            get
            {
                if (_collector.Count == 0)
                {
                    // An empty window reports 1.0, the same as everything processed.
                    return 1.0;
                }

                int total = 0;
                int progressed = 0;
                foreach (ProcessedInfo processInfo in _collector)
                {
                    total += processInfo.TotalPageCount;
                    progressed += processInfo.ProcessedPageCount;
                }

                // With no pages in the entries the average is 1.0, as with no entries.
                if (total == 0)
                {
                    return 1.0;
                }

                // Pages are pooled rather than per-entry ratios being averaged: entries (10 total,
                // 5 processed) and (30, 30) give 35/40 = 0.875.
                return ((double) progressed)/((double) total);
            }
        }

        public void AddProcessedInfo(ProcessedInfo processedInfo)
        {
            _collector.AddLast(processedInfo);
			// When the 101st entry arrives the oldest one is dropped, so the window stays at 100.
			if (_collector.Count > MAX_SIZE)
			{
				_collector.RemoveFirst();	
			}
        }
        public void Clear()
        {
            _collector.Clear();
        }
    }
}
