/*
 * Adds slowly-changing-dimension handling to the batch class dimension. LoadSCDRegistry reads
 * every batch_class_dim row except key -1 into a static dictionary keyed by batch class name.
 * UpdateSCD then writes each cached entry back, and only where its change date is later than the
 * stored one. LoadMe fills the current instance from the row matching one name. All instances
 * share the static dictionary, and UpdateSCD needs LoadSCDRegistry to have run first.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class BatchClassDim : BatchClassDimBase, ISCDim
    {
        #region ISCDim Members

        /// <summary>
        /// Static, so one load serves every BatchClassDim. It stays null until LoadSCDRegistry
        /// assigns it.
        /// </summary>
        private static IDictionary<string, ISCDim> _registry;

        private readonly DBDataUtil _dbUtil = new DBDataUtil();
        private readonly ILogger _logger = LogRegistry.GetLoggerInstance();

        public IDictionary<string, ISCDim> GetSCDRegistry()
        {
            return _registry;
        }

        public void LoadSCDRegistry(IDBMSProvider provider)
        {
            _logger.LogInfo(GetType(), "Loading SCD {0} ", GetType().Name);
            // Replaces any earlier registry, so each load starts from an empty dictionary.
            _registry = new Dictionary<string, ISCDim>();
            StringBuilder s = new StringBuilder();
            s.Append("select ");
            s.Append("batch_class_key, batch_class, batch_class_descr, dt_last_change, etl_job_key ");            
            s.Append("from batch_class_dim where batch_class_key != -1 ");

            IDataReader r = provider.Select(s.ToString());
            int cnt = 0;
            try
            {
            while (r.Read())
            {
                BatchClassDim b = new BatchClassDim();
                b.SetKeyValue(_dbUtil.GetKeyOrDef(r["batch_class_key"]));
                b.BatchClass = _dbUtil.GetStringOrDef(r["batch_class"]);
                b.BatchClassDescr = _dbUtil.GetStringOrDef(r["batch_class_descr"]);
                b.DtLastChange = _dbUtil.GetDateOrDef(r["dt_last_change"]);
                b.EtlJobKey = _dbUtil.GetIntOrDef(r["etl_job_key"]);
                
                    // Dictionary.Add throws ArgumentException when two rows share a batch class
                    // name, which ends the load. The finally block still closes the reader.
                    _registry.Add(b.BatchClass, b);
                
                cnt++;
            }
            }
            finally
            {
                r.Close();
            }
            _logger.LogInfo(GetType(), "Load OK {0} ", cnt.ToString());
        }

        /// <summary>
        /// Each entry's update covers its own specified columns, and the appended condition limits
        /// it to rows whose stored dt_last_change is earlier than the cached one. A cached value
        /// equal to the stored one updates nothing.
        /// </summary>
        public void UpdateSCD(IDBMSProvider provider)
        {
            _logger.LogInfo(GetType(), "Updating SCD {0} ", GetType().Name);
            int cnt = 0;
            foreach (KeyValuePair<string, ISCDim> kvp in _registry)
            {
                ISCDim b = kvp.Value;
                IDimension d = (IDimension)b;

                IDataParameter[] dataParameters;
                dataParameters = d.GetUpdateParameters(provider);

                StringBuilder s = new StringBuilder(d.GetUpdateString(provider, dataParameters));
                s.Append(" and ");
                s.Append(provider.FormatParamPlaceHolder("dt_last_change"));
                s.Append(" > dt_last_change ");

                // Adds up what ExecuteNonQuery returns for each statement to produce the total in
                // the closing log line.
                cnt += provider.ExecuteNonQuery(s.ToString(), dataParameters);
            }
            _logger.LogInfo(GetType(), "Updating OK {0} ", cnt.ToString());
        }

        public void LoadMe(IDBMSProvider provider, string key)
        {
            StringBuilder s = new StringBuilder();
            s.Append("select ");
            s.Append("batch_class_key, batch_class, batch_class_descr, dt_last_change, etl_job_key ");
            s.Append("from batch_class_dim where batch_class = '{0}' ");

            // Doubles each single quote so that a value such as a'b stays inside the string
            // literal. A null key becomes an empty string.
            IDataReader r = provider.Select(string.Format(s.ToString(), (key ?? string.Empty).Replace("'", "''")));
            // If no row matches, this instance keeps its current values and flags.
            if (r.Read())
            {
                SetKeyValue(_dbUtil.GetKeyOrDef(r["batch_class_key"]));
                BatchClass = _dbUtil.GetStringOrDef(r["batch_class"]);
                BatchClassDescr = _dbUtil.GetStringOrDef(r["batch_class_descr"]);
                DtLastChange = _dbUtil.GetDateOrDef(r["dt_last_change"]);
                EtlJobKey = _dbUtil.GetIntOrDef(r["etl_job_key"]);
            }

            r.Close();
            r.Dispose();
        }

        /// <summary>
        /// True only when this record is strictly later; equal timestamps count as not newer.
        /// </summary>
        public bool IsNewerThan(ISCDim scDim)
        {
                if (DtLastChange > scDim.GetLastChangeDt())
                    return true;
            
            return false;
        }

        public DateTime GetLastChangeDt()
        {
            return DtLastChange;
        }

        #endregion
    }
}
