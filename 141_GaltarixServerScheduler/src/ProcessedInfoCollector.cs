/*
 * Keeps a sliding window of the most recent ProcessedInfo samples and reports the ratio of
 * processed pages to total pages across it. The window holds up to the maximum size, 100 by
 * default. With a maximum of zero or less, every add empties the window.
 */
using System.Collections.Generic;
using Galtarix.Server.Scheduler.Interface;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;

namespace Galtarix.Server.Scheduler
{
  public class ProcessedInfoCollector
  {
    private int m_MaxSize = 100;
    private LinkedList<ProcessedInfo> m_Collector = new LinkedList<ProcessedInfo>();

    public ProcessedInfoCollector()
    {
    }

    public ProcessedInfoCollector(int MaxSize)
    {
      m_MaxSize = MaxSize;
    }

    public double ProcessedPageAverage
    {
      get
      {
        if (m_Collector.Count == 0)
          return 1.0;

        int TotalPageCount = 0;
        int ProcessedPageCount = 0;
      
        foreach(ProcessedInfo processedInfo in m_Collector )
        {
          TotalPageCount += processedInfo.TotalPageCount;
          ProcessedPageCount += processedInfo.ProcessedPageCount;
        }

        // With no pages in the samples the average is 1.0, as with no samples.
        if (TotalPageCount == 0)
          return 1.0;

        // Samples (10 total, 5 processed) and (30 total, 15 processed) give 20 / 40 = 0.5.
        return (double)ProcessedPageCount / (double)TotalPageCount;
      }
    }

    public void AddProcessedInfo(ProcessedInfo ProcessedInfo)
    {
      m_Collector.AddLast(ProcessedInfo);
      // Once the window is over size, the oldest sample is dropped. With a maximum of 3, the
      // fourth add removes the first sample.
      if ( m_Collector.Count > m_MaxSize )
        m_Collector.RemoveFirst();
    }

    public void Clear()
    {
      m_Collector.Clear();
    }
  }
}
