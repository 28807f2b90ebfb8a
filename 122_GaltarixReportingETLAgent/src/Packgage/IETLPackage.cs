/*
 * A runnable ETL unit: Execute returns an int, and the last error text and a result object can be
 * read afterwards.
 */
using Galtarix.Reporting.ETLAgent.Config;

namespace Galtarix.Reporting.ETLAgent.Packgage
{
    interface IETLPackage
    {
        int             Execute();
        string          GetLastError();
        object          GetResult();
    }
}
