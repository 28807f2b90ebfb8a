/*
 * Holds one station_dim row and converts it to parameterised insert or update SQL and to DataTable
 * rows. Setters raise a per-column Is...Specified flag: inserts and MapNewDataRow ignore the flags
 * and write every column, while GetUpdateParameters and MapUpdateDataRow carry only flagged
 * columns. GetUpdateString consumes the list from GetUpdateParameters, putting station_key in the
 * where clause and everything else in the set list. The key is private and set only by
 * SetKeyValue; when it is -1, GetKey looks up station_name_site_id in the static station registry
 * that GetRegistry returns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// A station_dim row: a capture station at a site, keyed by station name and site id (see
    /// StationDim.ComposeKey).
    /// </summary>
    internal abstract class StationDimBase : IDimension
    {
        private string _stationName;
        private int _siteId;
        /// <summary>
        /// Name column value used by GetKey for registry lookup. Nothing in this class derives it
        /// from _stationName and _siteId; each of the three is set on its own.
        /// </summary>
        private string _stationNameSiteId;
        private string _siteName;
        private DateTime _dtLastChange;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public StationDimBase()
        {
            // Key has no setter logic, so its flag is cleared explicitly, and -1 is what GetKey
            // treats as unset.
            Key = -1;
            IsKeySpecified = false;
            StationName = null;
            IsStationNameSpecified = false;
            SiteId = 0;
            IsSiteIdSpecified = false;
            // The name column defaults to "Not set", not null, so a fresh object inserts that
            // string into station_name_site_id and uses it as its registry lookup key.
            StationNameSiteId = "Not set";
            IsStationNameSiteIdSpecified = false;
            SiteName = null;
            IsSiteNameSpecified = false;
            // Each flag line has to follow its setter. Reversing a pair leaves the column flagged,
            // and its default then goes into every update.
            DtLastChange = new DateTime(1753, 1, 1);
            IsDtLastChangeSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private: outside code can only set it through SetKeyValue. The insert methods omit it,
        /// and MapNewDataRow copies it unchanged, including -1.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsStationNameSpecified { get; set; }
        public string StationName
        {
            get { return _stationName; }
            set { _stationName = value; IsStationNameSpecified = true; }
        }

        public bool IsSiteIdSpecified { get; set; }
        public int SiteId
        {
            get { return _siteId; }
            set { _siteId = value; IsSiteIdSpecified = true; }
        }

        public bool IsStationNameSiteIdSpecified { get; set; }
        public string StationNameSiteId
        {
            get { return _stationNameSiteId; }
            set { _stationNameSiteId = value; IsStationNameSiteIdSpecified = true; }
        }

        public bool IsSiteNameSpecified { get; set; }
        public string SiteName
        {
            get { return _siteName; }
            set { _siteName = value; IsSiteNameSpecified = true; }
        }

        public bool IsDtLastChangeSpecified { get; set; }
        public DateTime DtLastChange
        {
            get { return _dtLastChange; }
            set { _dtLastChange = value; IsDtLastChangeSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Flags the key even when the value is -1. The update then gets a station_key parameter,
        /// while GetKey, which checks the value, still consults the registry.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return StationNameSiteId;
        }

        public void SetNameColumnValue(string s)
        {
            StationNameSiteId = s;
        }

        public string GetNameColumnName()
        {
            return "station_name_site_id";
        }

        public string GetKeyColumnName()
        {
            return "station_key";
        }

        public string GetTableName()
        {
            return "station_dim";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into station_dim (station_name, site_id, station_name_site_id, site_name, dt_last_change, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // All six data columns are added, flagged or not, in the order GetInsertString lists
            // them. A fresh object sends null, 0, "Not set", null, 1 January 1753 and -1.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("station_name", StationName));
            paramList.Add(provider.CreateParameter("site_id", SiteId));
            paramList.Add(provider.CreateParameter("station_name_site_id", StationNameSiteId));
            paramList.Add(provider.CreateParameter("site_name", SiteName));
            paramList.Add(provider.CreateParameter("dt_last_change", DtLastChange));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsStationNameSpecified)
                paramList.Add(provider.CreateParameter("station_name", StationName));
            if (IsSiteIdSpecified)
                paramList.Add(provider.CreateParameter("site_id", SiteId));
            if (IsStationNameSiteIdSpecified)
                paramList.Add(provider.CreateParameter("station_name_site_id", StationNameSiteId));
            if (IsSiteNameSpecified)
                paramList.Add(provider.CreateParameter("site_name", SiteName));
            if (IsDtLastChangeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_change", DtLastChange));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key goes last. GetUpdateString looks at every item regardless of position, so
            // the order only keeps the set list in column order.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("station_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            // Example: site_name and station_key yield "update station_dim set site_name =
            // placeholder," and " where station_key = placeholder ". The trailing comma on the
            // last pair is removed by the return.
            foreach (IDataParameter item in paramList)
            {
                // The where clause is chosen by ParameterName matching "station_key" exactly,
                // which relies on the provider keeping the name given to CreateParameter.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove drops the final character of the set part, which is the comma after the last
            // pair.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// An explicit key wins over the registry; a name not in the registry gives -1.
        /// </summary>
        public int GetKey()
        {
            // Example: with Key at -1 and the registry mapping the name value to 5, GetKey returns
            // 5. After SetKeyValue(9) it returns 9 and skips the registry.
            if (Key != -1)
                return Key;
            if (DimensionLookupRegistry.StationDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.StationDimRegistry[GetNameColumnValue()];
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // NewRow uses the table's schema, so the table needs the columns from
            // CreateTableSchema, and each indexer below throws on a missing column name.
            DataRow row = table.NewRow();
            row["station_key"] = Key;
            // A DataRow cell rejects plain null, so the three string columns store DBNull.Value
            // instead.
            row["station_name"] = (object)StationName ?? DBNull.Value;
            row["site_id"] = SiteId;
            row["station_name_site_id"] = (object)StationNameSiteId ?? DBNull.Value;
            row["site_name"] = (object)SiteName ?? DBNull.Value;
            row["dt_last_change"] = DtLastChange;
            row["etl_job_key"] = EtlJobKey;
            // The row is already added to the table's Rows when it is returned.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // An existing row's station_key changes only after SetKeyValue; every other column
            // follows its own flag.
            if (IsKeySpecified)
                row["station_key"] = Key;
            if (IsStationNameSpecified)
                row["station_name"] = (object)StationName ?? DBNull.Value;
            if (IsSiteIdSpecified)
                row["site_id"] = SiteId;
            if (IsStationNameSiteIdSpecified)
                row["station_name_site_id"] = (object)StationNameSiteId ?? DBNull.Value;
            if (IsSiteNameSpecified)
                row["site_name"] = (object)SiteName ?? DBNull.Value;
            if (IsDtLastChangeSpecified)
                row["dt_last_change"] = DtLastChange;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // Renames the table to station_dim. Passing a table that already has any of these
            // column names throws DuplicateNameException.
            rv.TableName = GetTableName();
            rv.Columns.Add("station_key", typeof(int));
            rv.Columns.Add("station_name", typeof(string));
            rv.Columns.Add("site_id", typeof(int));
            rv.Columns.Add("station_name_site_id", typeof(string));
            rv.Columns.Add("site_name", typeof(string));
            rv.Columns.Add("dt_last_change", typeof(DateTime));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                // After this, station_name, station_name_site_id and site_name also refuse DBNull,
                // the value MapNewDataRow stores for null strings.
                column.AllowDBNull = false;
            }
            return rv;
        }

        public IDictionary<string, int> GetRegistry()
        {
            // The static dictionary behind GetKey, shared by all station_dim objects, so entries
            // added through it affect every later lookup.
            return DimensionLookupRegistry.StationDimRegistry;
        }
    }
}
