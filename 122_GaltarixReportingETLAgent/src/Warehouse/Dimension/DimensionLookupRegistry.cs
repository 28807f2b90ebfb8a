/*
 * Keeps a fixed set of dimension objects and refreshes the warehouse dimension tables and the
 * in-memory name-to-key lookups built from them. PreLoadDimensions acts only on dimensions that
 * can be pre-updated. For each one it reads source rows either from a staging query or from an
 * in-memory table, bulk-copies them into a temp table, runs a merge into the warehouse, and then
 * rebuilds that dimension's lookup. Reloadregistry rebuilds the lookup of every cached dimension.
 * UpdateSCD passes the provider on to each dimension that implements ISCDim. All state is static,
 * so every caller shares the same cached instances and dictionaries.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Staging;
using System.Collections.Generic;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class DimensionLookupRegistry
    {
        private static ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// Walks _cachedDims in array order and forwards only to dimensions implementing ISCDim;
        /// the others are skipped silently.
        /// </summary>
        public static void UpdateSCD(IDBMSProvider provider)
        {
            foreach (IDimension dim in _cachedDims)
            {
                if (dim is ISCDim)
                {
                    ISCDim scd = (ISCDim)dim;
                    scd.UpdateSCD(provider);
                }
            }
        }

        /// <summary>
        /// Pre-loads all dimensions that should be loaded in memory
        /// </summary>  
        public static void PreLoadDimensions(IDBMSProvider whProvider, IDBMSProvider stagingProvider, ReceiveWSADataTask wsaTask, int etlJobKey)
        {
            // Dimensions that do not implement IPreUpdatebleDim are neither merged nor reloaded
            // here; only Reloadregistry refreshes their lookups.
            foreach (IDimension dim in _cachedDims)
            {
                if (dim is IPreUpdatebleDim)
                {
                    IPreUpdatebleDim simpleDim = (IPreUpdatebleDim)dim;
                    IDataReader dr = null;

                    // A null wsaTask selects the staging database, filtered by the job key.
                    // Otherwise rows come from the task's in-memory table, wrapped in a
                    // SimpleDimensionReader so they can feed the same bulk-copy path.
                    if (wsaTask == null)
                    {
                        _logger.LogInfo(typeof(DimensionLookupRegistry), "Updating pre-updatable dimensions from staging data ... {0}",
                                         dim.GetType().Name);
                        dr = stagingProvider.Select(simpleDim.GetStagingQuery(etlJobKey));;
                    }
                    else
                    {
                        _logger.LogInfo(typeof(DimensionLookupRegistry), "Updating pre-updatable dimensions from mapped tables ... {0}",
                                        dim.GetType().Name);
                        dr = new SimpleDimensionReader(simpleDim.GetMemoryTable(wsaTask), simpleDim.GetSourceColumnNames(), etlJobKey);
                    }
                    // The merge must run before the reload, so that keys inserted by the merge are
                    // already in the lookup when facts are resolved against it.
                    BulkLoadSmallDimension(dr, whProvider, dim,etlJobKey);
                    ReloadDimension(whProvider, dim);
                }
            }
        }

        /// <summary>
        /// Load the data into the table
        /// </summary>
        private static void BulkLoadSmallDimension(IDataReader dr, IDBMSProvider whProvider, IDimension dim, int etlJobKey)
        {
            // The temp table gets the dimension's own schema, and its name is derived from the
            // dimension table name by the provider. The column mappings must therefore match this
            // schema.
            DataTable bulkLoaderTable = dim.CreateTableSchema();

            string tempTable = whProvider.GetTempTableName(dim.GetTableName());

            // The finally releases the reader even if creating the temp table or the bulk copy
            // throws. In that case the merge below never runs.
            try
            {
                whProvider.CreateTempTable(tempTable, bulkLoaderTable);
                whProvider.ExecuteBulkCopyTask(tempTable, dr, ((IPreUpdatebleDim)dim).GetColumnMappings());
            }
            finally
            {
                dr.Close();
                dr.Dispose();
            }

            // The merge reads from the temp table filled above. The row count it returns is what
            // gets logged as new records.
            int modifiedRows = whProvider.ExecuteMergeQuery(((IPreUpdatebleDim)dim).GetMergeQuery(whProvider,etlJobKey));

            _logger.LogInfo(typeof(DimensionLookupRegistry), "Loaded {0} new dimension records", modifiedRows.ToString());

        }

        /// <summary>
        ///  Re-populates a dimension
        /// </summary>
        public static void Reloadregistry(IDBMSProvider provider)
        {
            foreach (IDimension dim in _cachedDims)
            {
                ReloadDimension(provider, dim);
            }
        }

        /// <summary>
        /// Clears the registry first so that names removed from the table disappear, and so that
        /// Add below does not throw on names already present from an earlier load.
        /// </summary>
        private static void ReloadDimension(IDBMSProvider provider, IDimension d)
        {
            // Get the registry
            d.GetRegistry().Clear();
            _logger.LogInfo(typeof(DimensionLookupRegistry), "Loading {0} dimension into registry ...", d.GetTableName());
            IDictionary<string, int> dimRegistry = d.GetRegistry();

            //NOTE:  The query should never return a record that has a member value of the default member (-1)

            // Issue a sql command to retreive the name value, member value from the host dimension
            string sql = string.Format("select {0}, {1} from {2} where {3} > -1",
                                      d.GetNameColumnName(),
                                      d.GetKeyColumnName(),
                                      d.GetTableName(),
                                      d.GetKeyColumnName());
            // With name column N, key column K and table T, the query is "select N, K from T where
            // K > -1". The names are spliced in as text, not as parameters.
            IDataReader dr = provider.Select(sql);

            int rowCount = 0;
            try
            {
                while (dr.Read())
                {
                    // Add throws ArgumentException if two rows share a name. A database null name
                    // becomes an empty-string key. The key is converted to text and back, so 42
                    // becomes "42" and then 42, and int.Parse throws on any non-integer text.
                    dimRegistry.Add(dr[0].ToString(), int.Parse(dr[1].ToString()));
                    rowCount = rowCount + 1;
                }
            }
            finally
            {
                // Runs even if Add or Parse throws. The registry is then left holding only the
                // rows read before the failure.
                dr.Close();
            }
            _logger.LogInfo(typeof(DimensionLookupRegistry), string.Format("{0} records loaded for dimension {1}", rowCount, d.GetTableName()));

            // SCD dimensions load their extra per-key registry only after the name-to-key lookup
            // is complete.
            if (d is ISCDim)
            {
                //Store last ModDate, ModTime, ModId for each key
                ISCDim dim = (ISCDim)d;
                dim.LoadSCDRegistry(provider);
            }

        }

        #region Locals

        /// <summary>
        /// Twelve instances, created once when the class is first used. Their array order is the
        /// order used by every loop above for merges, reloads and SCD updates.
        /// </summary>
        private static IDimension[] _cachedDims = new IDimension[] { new UserDim(),
                                                                     new FieldDim(),
                                                                     new BatchClassDim(),
                                                                     new MachineDim(),
                                                                     new ModDim(),
                                                                     new RejectNoteDim(),
                                                                     new StationDim(),
                                                                     new AdminValueDim(),
                                                                     new TsfClassDim(),
                                                                     new DocClassDim(),
                                                                      new GroupValueDim(),
                                                                     new FormTypeDim()};

        ///uses global dictionaries to quickly lookup
        public static IDictionary<string, int> BatchClassDimRegistry = new Dictionary<string, int>();

        /// <summary>
        /// Each dictionary maps a dimension's name value to its integer key. They are public
        /// mutable statics, so any code can read or change them.
        /// </summary>
        public static IDictionary<string, int> BatchDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> ClassAccurDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> DateDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> DocDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> FieldDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> FolderDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> MachineDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> ModDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> ObjectActionDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> PageDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> RejectNoteDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> StationDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> TimeDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> TsfClassDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> TsfProjectDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> UserDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> FieldRecogStatusDimRegistry = new Dictionary<string, int>();

		public static IDictionary<string, int> AdminContextDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> AdminParamDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> AdminTextDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> AdminTypeDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> AdminValueDimRegistry = new Dictionary<string, int>();
		
		public static IDictionary<string, int> DocClassDimRegistry = new Dictionary<string, int>();
		
		public static IDictionary<string, int> FormTypeDimRegistry = new Dictionary<string, int>();

        public static IDictionary<string, int> GroupValueDimRegistry = new Dictionary<string, int>();
    

        #endregion
    }
}
