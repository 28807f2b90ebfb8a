/*
 * Holds the reporting interval handed to the statistics reporting thread.
 */
using System;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    public class DatabasesStatisticsThreadParameter
    {
        public TimeSpan ReportingFrequency;
    }
}
