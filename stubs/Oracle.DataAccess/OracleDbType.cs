// Stand-in for Oracle.DataAccess.Client.OracleDbType: the Oracle types a parameter is bound as.

namespace Oracle.DataAccess.Client
{
    public enum OracleDbType
    {
        Date,
        Decimal,
        Int16,
        Int32,
        Int64,
        NVarchar2,
        RefCursor,
        Varchar2
    }
}
