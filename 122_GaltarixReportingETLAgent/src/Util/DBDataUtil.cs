using System;

namespace Galtarix.Reporting.ETLAgent.Util
{
    /// <summary>
    /// Reads values that may be null or DBNull and gives defaults in their place: an empty string
    /// for text, -1 for keys, 0 for numbers, false for flags and 1753-01-01, the earliest SQL Server
    /// datetime, for dates. Also holds the fixed module types and object action keys.
    /// </summary>
    public class DBDataUtil
    {
        public static readonly DateTime DEFAULT_DATE = new DateTime(1753, 1, 1);

        public readonly int MOD_TYPE_STANDARD = 0;
        public readonly int MOD_TYPE_EXPORT = 1;

        public readonly int SESSION_OPEN_ATTENDED_KEY = 30003;
        public readonly int SESSION_OPEN_UNATTENDED_KEY = 30008;
        public readonly int SESSION_ACTION_UNKNOWN_KEY = -1;

        private static bool IsNull(object o)
        {
            return o == null || o is DBNull;
        }

        public string GetStringOrDef(object o)
        {
            return IsNull(o) ? string.Empty : o.ToString();
        }

        public int GetIntOrDef(object o)
        {
            return IsNull(o) ? 0 : Convert.ToInt32(o);
        }

        public int GetKeyOrDef(object o)
        {
            return IsNull(o) ? -1 : Convert.ToInt32(o);
        }

        public bool GetBoolOrDef(object o)
        {
            return IsNull(o) ? false : Convert.ToBoolean(o);
        }

        public DateTime GetDateOrDef(object o)
        {
            return IsNull(o) ? DEFAULT_DATE : Convert.ToDateTime(o);
        }
    }
}
