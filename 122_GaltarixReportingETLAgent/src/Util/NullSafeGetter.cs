/*
 * Reads one column of a data record by its ordinal and passes the raw value to a shared
 * DBDataUtil, so a null or DBNull comes back as that class's default: an empty string, 0, -1 for a
 * key, false or 1753-01-01.
 */
using System;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Util
{
    /// <summary>
    /// Reads a column of a data reader by its ordinal with the defaults of <see cref="DBDataUtil"/>
    /// for null values.
    /// </summary>
    public static class NullSafeGetter
    {
        /// <summary>
        /// One instance serves every call, because its conversions read no state of their own and
        /// change none.
        /// </summary>
        private static readonly DBDataUtil _dbUtil = new DBDataUtil();

        public static string GetStringOrDef(IDataRecord record, int ordinal)
        {
            return _dbUtil.GetStringOrDef(record.GetValue(ordinal));
        }

        public static int GetIntOrDef(IDataRecord record, int ordinal)
        {
            return _dbUtil.GetIntOrDef(record.GetValue(ordinal));
        }

        /// <summary>
        /// A null key gives -1, while GetIntOrDef gives 0 for the same null.
        /// </summary>
        public static int GetKeyOrDef(IDataRecord record, int ordinal)
        {
            return _dbUtil.GetKeyOrDef(record.GetValue(ordinal));
        }

        public static bool GetBoolOrDef(IDataRecord record, int ordinal)
        {
            return _dbUtil.GetBoolOrDef(record.GetValue(ordinal));
        }

        public static DateTime GetDateOrDef(IDataRecord record, int ordinal)
        {
            return _dbUtil.GetDateOrDef(record.GetValue(ordinal));
        }
    }
}
