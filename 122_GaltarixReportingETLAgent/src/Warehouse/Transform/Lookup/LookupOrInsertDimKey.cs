using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    /// <summary>
    /// In case that provided dimension data cannot be found among existing
    /// dimensions - that dimensions data is being inserted into a database.
    /// 
    /// A newly generated dimension record's id gets returned from this method as well.
    /// </summary>
    internal class LookupOrInsertDimKey : ILookupValue
    {
        private IDimension _dimension;
        private readonly IDBMSProvider _provider;
        private readonly DBDataUtil _dbUtil = new DBDataUtil();
        private readonly int _etlJobKey;

        public LookupOrInsertDimKey(IDimension dimension, IDBMSProvider provider, int etlJobKey)
        {
            _dimension = dimension;
            _provider = provider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// A dimension object replaces the current one; any other value is cast to string and set
        /// as the name, and is ignored when no dimension is set.
        /// </summary>
        public ILookupValue SetValue(object o)
        {
            if (o is IDimension)
                _dimension = (IDimension) o;
            else if(_dimension != null)
                _dimension.SetNameColumnValue((string)o);

            return this;
        }

        public int LookupInt()
        {
            // Both the DBDataUtil default string and null or empty names mean "no value", return
            // -1, and never insert.
            if (_dimension.GetNameColumnValue() == _dbUtil.GetStringOrDef("")) return -1;
            if (string.IsNullOrEmpty(_dimension.GetNameColumnValue())) return -1; //shortcut!
            
            var lookupDimension = new LookupDimKey(_dimension, _provider);
            int rv = lookupDimension.LookupInt();

            if (rv == -1)
            {
                IDataParameter[] parameters = _dimension.GetInsertParameters(_provider);

                // The insert happens only on a lookup miss; the generated id is then stored on the
                // dimension and in the registry.
                rv = _provider.InsertOneReturnId(_dimension.GetKeyColumnName(),
                                                 _dimension.GetInsertString(_provider, parameters), parameters);

                _dimension.SetKeyValue(rv);

                var reg = _dimension.GetRegistry();

                // The ContainsKey guard avoids an exception on a duplicate Add when the name is
                // already registered.
                if (!reg.ContainsKey(_dimension.GetNameColumnValue()))
                    reg.Add(_dimension.GetNameColumnValue(), rv);

                //if this is slowly changing dimension must check if the newly inserted dimenion is valid.
                if (_dimension is ISCDim)
                {
                    _dimension.SetKeyValue(rv);
                    var scd = (ISCDim) _dimension;
                    var scdReg = scd.GetSCDRegistry();

                    //this could happen since lookup may be set to update an existing dimension
                    //eg. status dimension when session's details are being changed!!
                    if (!scdReg.ContainsKey(_dimension.GetNameColumnValue()))
                        scdReg.Add(_dimension.GetNameColumnValue(), scd);
                    else if (scd.IsNewerThan(scdReg[_dimension.GetNameColumnValue()]))
                        scdReg[_dimension.GetNameColumnValue()] = scd;

                }
            }
            return rv;
        }
    }
}
