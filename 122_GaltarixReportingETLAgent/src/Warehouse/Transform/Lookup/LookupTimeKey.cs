/*
 * Turns a DateTime into an HHMMSS integer time key, returning -1 outside MinTimeKey..MaxTimeKey;
 * SetValue returns the instance so calls can be chained.
 */
using System;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    internal class LookupTimeKey : ILookupValue
    {
        public static int MaxTimeKey = 235959;
        public static int MinTimeKey = 0;

        DateTime _date = DateTime.MinValue;

        public LookupTimeKey()
        {            
        }

        public LookupTimeKey(DateTime date)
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
            int intTimeKey = -1;
            // Each unit gets two decimal digits: 14:05:09 gives 14*10000 + 5*100 + 9 = 140509; an
            // unset instance holds DateTime.MinValue and gives 0.
            intTimeKey = _date.Hour * 10000 + _date.Minute * 100 + _date.Second;
            if (intTimeKey < MinTimeKey)
            {
                return -1;  //magic number for unknown key
            }
            if (intTimeKey > MaxTimeKey)
            {
                return -1;
            }
            return intTimeKey;
            
        }
    }
}
