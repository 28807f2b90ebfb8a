// Stand-in for Oracle.DataAccess.Client.OracleException: the error an Oracle database reports, which
// callers catch apart from other failures.
using System.Data.Common;

namespace Oracle.DataAccess.Client
{
    public sealed class OracleException : DbException
    {
        public OracleException(string message)
            : base(message)
        {
        }
    }
}
