// Stand-in for Oracle.DataAccess.Client.OracleParameterCollection: the parameters of an OracleCommand.
using System.Collections.Generic;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleParameterCollection : List<OracleParameter>, IDataParameterCollection
    {
        public object this[string parameterName]
        {
            get { return this[IndexOf(parameterName)]; }
            set { this[IndexOf(parameterName)] = (OracleParameter)value; }
        }

        public bool Contains(string parameterName)
        {
            return IndexOf(parameterName) >= 0;
        }

        public int IndexOf(string parameterName)
        {
            return FindIndex(p => p.ParameterName == parameterName);
        }

        public void RemoveAt(string parameterName)
        {
            RemoveAt(IndexOf(parameterName));
        }

        public new OracleParameter Add(OracleParameter parameter)
        {
            base.Add(parameter);
            return parameter;
        }

        public OracleParameter Add(string parameterName, OracleDbType dbType)
        {
            return Add(new OracleParameter(parameterName, dbType));
        }
    }
}
