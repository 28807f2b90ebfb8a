using System;

namespace Galtarix.Reporting.ETLAgent.Util
{
    /// <summary>
    /// Keeps dates inside the range a SQL Server datetime column can hold: earlier dates become
    /// 1753-01-01.
    /// </summary>
    internal class StagingDbUtil : IUtil
    {
        public DateTime GetDBValidDate(DateTime date)
        {
            return date < DBDataUtil.DEFAULT_DATE ? DBDataUtil.DEFAULT_DATE : date;
        }
    }
}
