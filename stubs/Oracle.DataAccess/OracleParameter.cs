// Stand-in for Oracle.DataAccess.Client.OracleParameter: a named value bound to a statement, with its
// Oracle type and direction.
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleParameter : IDbDataParameter
    {
        public OracleParameter(string parameterName, OracleDbType oraDbType)
        {
            ParameterName = parameterName;
            OracleDbType = oraDbType;
            Direction = ParameterDirection.Input;
            SourceVersion = DataRowVersion.Current;
        }

        /// <summary>
        /// This stub binds every value as Varchar2, whereas the provider's constructor infers the
        /// Oracle type from the type of the value.
        /// </summary>
        public OracleParameter(string parameterName, object value)
            : this(parameterName, OracleDbType.Varchar2)
        {
            Value = value;
        }

        public OracleDbType OracleDbType { get; set; }
        public DbType DbType { get; set; }
        public ParameterDirection Direction { get; set; }
        public bool IsNullable { get { return true; } }
        public string ParameterName { get; set; }
        public string SourceColumn { get; set; }
        public DataRowVersion SourceVersion { get; set; }
        public object Value { get; set; }
        public byte Precision { get; set; }
        public byte Scale { get; set; }
        public int Size { get; set; }
    }
}
