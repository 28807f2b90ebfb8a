// Stand-in for Oracle.DataAccess.Client.OracleParameter, OracleParameterCollection and OracleDbType: a command's
// named parameters with their type, direction and value.
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace Oracle.DataAccess.Client
{
    public enum OracleDbType
    {
        Date,
        RefCursor
    }

    public class OracleParameter
    {
        public OracleParameter(string parameterName, object value)
        {
            ParameterName = parameterName;
            Value = value;
        }

        public string ParameterName { get; set; }

        public OracleDbType OracleDbType { get; set; }

        public ParameterDirection Direction { get; set; }

        public object Value { get; set; }
    }

    public class OracleParameterCollection
    {
        private readonly List<OracleParameter> parameters = new List<OracleParameter>();

        public OracleParameter this[string parameterName]
        {
            get { return parameters.First(parameter => parameter.ParameterName == parameterName); }
        }

        public OracleParameter Add(OracleParameter parameter)
        {
            parameters.Add(parameter);
            return parameter;
        }

        public OracleParameter Add(string parameterName, OracleDbType dbType)
        {
            return Add(new OracleParameter(parameterName, null) { OracleDbType = dbType });
        }
    }
}
