/*
 * Keeps the station dimension as a slowly changing dimension whose rows are identified by a
 * composed key of station name and site id. LoadSCDRegistry fills a dictionary shared by every
 * StationDim instance with the stored stations. UpdateSCD then writes each registry entry back to
 * station_dim, changing only rows whose stored change date is older. LoadMe fills one instance
 * from the row matching a composed key, which ComposeKey builds from StationName and SiteId.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class StationDim : StationDimBase, ISCDim, IComposedKeyDim
    {
        /// <summary>
        /// Static, so all instances share one registry; each LoadSCDRegistry replaces it whole, and
        /// it stays null until the first load.
        /// </summary>
        private static IDictionary<String, ISCDim> _registry;
        DBDataUtil _dbUtil = new DBDataUtil();
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public IDictionary<string, ISCDim> GetSCDRegistry()
        {
            return _registry;
        }

        public void LoadSCDRegistry(IDBMSProvider provider)
        {
            _logger.LogInfo(this.GetType(), "Loading SCD {0} ", this.GetType().Name);

            // init from the ground up
            _registry = new Dictionary<string, ISCDim>();

            StringBuilder query = new StringBuilder();
            query.Append("select ");
            query.Append("station_key, station_name, site_id, station_name_site_id, site_name, dt_last_change, etl_job_key ");
            // The station_key -1 row is left out of the registry.
            query.Append("from station_dim where station_key != -1 ");

            IDataReader reader = provider.Select(query.ToString());

            int recCount = 0;

            // The reader is closed in the finally block even if a row fails to convert or repeats
            // a key.
            try
            {
            while (reader.Read())
            {
                StationDim sDim = new StationDim();
                sDim.SetKeyValue(_dbUtil.GetKeyOrDef(reader["station_key"]));
                sDim.StationName = _dbUtil.GetStringOrDef(reader["station_name"]);
                sDim.SiteId = _dbUtil.GetIntOrDef(reader["site_id"]);
                sDim.SiteName = _dbUtil.GetStringOrDef(reader["site_name"]);
                sDim.StationNameSiteId = _dbUtil.GetStringOrDef(reader["station_name_site_id"]);
                sDim.DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
                sDim.EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);
                // Keyed by the stored station_name_site_id; Dictionary.Add throws on a repeated
                // value and ends the load.
                _registry.Add(sDim.StationNameSiteId, sDim);

                recCount++;
            }
            }
            finally
            {
                reader.Close();
            }

            _logger.LogInfo(this.GetType(), "Load OK {0} ", recCount.ToString());

        }

        /// <summary>
        /// Call this function before pushing data to DB and after pulling data from DB
        /// </summary>
        /// <param name="provider"></param>
        public void UpdateSCD(IDBMSProvider provider)
        {
            _logger.LogInfo(this.GetType(), "Updating SCD {0} ", this.GetType().Name);

            int rowsAffected = 0;

            // Iterating throws NullReferenceException if LoadSCDRegistry has not run yet.
            foreach (KeyValuePair<string, ISCDim> kvp in _registry)
            {
                ISCDim scDim = kvp.Value;
                // An entry that does not implement IDimension raises InvalidCastException here.
                IDimension dim = (IDimension)scDim;
                IDataParameter[] parameters = dim.GetUpdateParameters(provider);

                StringBuilder sql = new StringBuilder(dim.GetUpdateString(provider, parameters));
                // Adds one more condition with "and": a row changes only when the dt_last_change
                // parameter is later than the stored value, so older or equal data never
                // overwrites it.
                sql.Append(" and ");
                sql.Append(provider.FormatParamPlaceHolder("dt_last_change"));
                sql.Append(" > dt_last_change ");

                rowsAffected += provider.ExecuteNonQuery(sql.ToString(), parameters);
            }

            _logger.LogInfo(this.GetType(), "Updating OK {0} ", rowsAffected.ToString());
        }

        /// <summary>
        /// load me. This function should be called for look up
        /// </summary>
        /// <param name="provider"></param>
        /// <param name="key"></param>
        public void LoadMe(IDBMSProvider provider, string key)
        {
            StringBuilder query = new StringBuilder();
            query.Append("select ");
            query.Append("station_key, station_name, site_id, station_name_site_id, site_name, dt_last_change, etl_job_key ");
            query.Append("from station_dim where station_name_site_id = '{0}' ");

            // A null key counts as empty, and single quotes are doubled before the key is inlined
            // as a string literal.
            IDataReader reader = provider.Select(String.Format(query.ToString(), (key ?? String.Empty).Replace("'", "''")));

            // Only the first match is read; with no match every field keeps its previous value.
            if (reader.Read())
            {
                SetKeyValue(_dbUtil.GetKeyOrDef(reader["station_key"]));
                StationName = _dbUtil.GetStringOrDef(reader["station_name"]);
                SiteId = _dbUtil.GetIntOrDef(reader["site_id"]);
                SiteName = _dbUtil.GetStringOrDef(reader["site_name"]);
                StationNameSiteId = _dbUtil.GetStringOrDef(reader["station_name_site_id"]);
                DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
                EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);
            } // else: not found
            
            reader.Close();
            reader.Dispose();
        }

        #region ISCDim Members

        public bool IsNewerThan(ISCDim scDim)
        {
            // Strictly later: equal change dates give false.
            if (DtLastChange > scDim.GetLastChangeDt())
                return true;
            return false;
        }

        public DateTime GetLastChangeDt()
        {
            return DtLastChange;
        }

        #endregion
        #region IComposedKeyDim Members

        public object ComposeKey()
        {
            // StationName "ScanA" with SiteId 12 gives "ScanA_12"; a StationName equal to
            // GetStringOrDef of an empty string sets the key to that same value instead.
            if (StationName != _dbUtil.GetStringOrDef(""))
                StationNameSiteId = StationName + "_" + SiteId.ToString();
            else StationNameSiteId = _dbUtil.GetStringOrDef("");

            // Returns the instance itself so the call can be chained into a lookup.
            return this;
        }

        #endregion
    }
}
