/*
 * Resolves a dimension's name value to its surrogate key by querying the dimension's own table,
 * and never inserts a row. Callers set the value with SetValue and then call LookupInt. A key that
 * is found is cached in the dimension's registry, and slowly-changing dimensions also keep the
 * newest loaded version for each name.
 */
using System.Data;
using System.Linq;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;


namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    class LookupDimKey : ILookupValue
    {
        private DBDataUtil _dbUtil = new DBDataUtil();
        

        private IDimension _dimension;
        private IDBMSProvider _provider;

        public LookupDimKey(IDimension dimension, IDBMSProvider provider)
        {
            _dimension = dimension;
            _provider = provider;
        }

        /// <summary>
        /// Takes either a whole dimension, which replaces the held one, or a name string; any other
        /// type fails the string cast. It returns this so the two calls can chain.
        /// </summary>
        public ILookupValue SetValue(object o)
        {
            //so we can pass a populated dimension object with no look up value (key) set
            if (o is IDimension)
            {
                _dimension = (IDimension)o;
            }
            else
            {
                _dimension.SetNameColumnValue((string)o);
            }
            return this;
        }

        /// <summary>
        /// Lookup value and return back as int
        /// </summary>
        /// <returns></returns>
        public int LookupInt()
        {
            // If the dimension already carries a key above -1, that key is returned without a
            // query. For an ISCDim the dimension is also registered, replacing an existing entry
            // only when IsNewerThan reports this one as newer.
            int key = _dimension.GetKey();
            if (key > -1)
            {
                if (_dimension is ISCDim)
                {
                    _dimension.SetKeyValue(key);
                    ISCDim thisDim = (ISCDim)_dimension;
                    var registry = thisDim.GetSCDRegistry();
                    if (!registry.ContainsKey(_dimension.GetNameColumnValue()))
                    {
                        registry.Add(_dimension.GetNameColumnValue(), thisDim);
                    }

                    else if (thisDim.IsNewerThan(registry[_dimension.GetNameColumnValue()]))
                    {
                        registry[_dimension.GetNameColumnValue()] = thisDim;
                    }
                }

                return key;
            }
            
            //empty destination dim values = -1
            if (_dimension.GetNameColumnValue() == _dbUtil.GetStringOrDef(""))
            {
                return -1;
            }

            // A name equal to GetStringOrDef's result for an empty string resolves to -1 without a
            // query, and so does a null or empty name.
            if (string.IsNullOrEmpty(_dimension.GetNameColumnValue()))
            {
                return -1;
            }

            // Only column and table names are formatted into the SQL, and the name value is bound
            // as a parameter. When no row is found the result is -1 and nothing is cached.
            IDataParameter p = _provider.CreateParameter(_dimension.GetNameColumnName(), _dimension.GetNameColumnValue());
            int? fromDB = _provider.ExecuteScalarIntNullable(
                string.Format("select {0} from {1} where {2} = {3}",
                _dimension.GetKeyColumnName(), _dimension.GetTableName(), _dimension.GetNameColumnName(), _provider.FormatParamPlaceHolder(_dimension.GetNameColumnName())),
                p
            );

            if (!fromDB.HasValue)
                key = -1;
            else
            {
                key = fromDB.Value;
                _dimension.SetKeyValue(key);

                // The first key stored for a name stays, and later lookups do not overwrite it.
                var registry = _dimension.GetRegistry();
                if (!registry.ContainsKey(_dimension.GetNameColumnValue()))
                {
                    registry.Add(_dimension.GetNameColumnValue(), key);
                }

                if (_dimension is ISCDim)
                {
                    ISCDim thisDim = (ISCDim)_dimension;
                    var registry2 = thisDim.GetSCDRegistry();

                    // LoadMe fills the dimension from the database before its version is compared
                    // with the registered one.
                    thisDim.LoadMe(_provider, _dimension.GetNameColumnValue());

                    if (!registry2.ContainsKey(_dimension.GetNameColumnValue()))
                    {
                        registry2.Add(_dimension.GetNameColumnValue(), thisDim);
                    }

                    else if (thisDim.IsNewerThan(registry2[_dimension.GetNameColumnValue()]))
                    {
                        registry2[_dimension.GetNameColumnValue()] = thisDim;
                    }
                }
            }
            return key;
        }
    }
}
