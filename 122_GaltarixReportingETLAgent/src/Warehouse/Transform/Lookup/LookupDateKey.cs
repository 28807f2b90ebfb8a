using System;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    /// <summary>
    /// Turns a DateTime into a yyyymmdd integer date key, or -1 when the date lies outside the
    /// dates of date_dim (MinDateKey to MaxDateKey, read from the warehouse before each run).
    /// </summary>
    internal class LookupDateKey : ILookupValue
    {
        public static int MaxDateKey = 99991231;
        public static int MinDateKey = 0;

        DateTime _date = DateTime.MinValue;

        public LookupDateKey()
        {
        }

        public LookupDateKey(DateTime date)
        {
            _date = date;
        }

        public ILookupValue SetValue(object o)
        {
            _date = (DateTime)o;
            return this;
        }

        public int LookupInt()
        {
            // 2024-03-07 gives 20240307.
            int intDateKey = _date.Year * 10000 + _date.Month * 100 + _date.Day;
            if (intDateKey < MinDateKey || intDateKey > MaxDateKey)
            {
                return -1;  //magic number for unknown key
            }
            return intDateKey;
        }
    }
}
