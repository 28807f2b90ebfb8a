namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Text;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
	using System.Data;
	using Galtarix.Reporting.ETLAgent.Util;

	/// <summary>
	/// Typed class MOD contains both VRS Documents and MODs as well
	/// ModIdType - this column is used as the UUID representing the VRS document
	/// The other columns (apart from the key) are then generic and used to identify 
	/// the exact component that fired the MOD. 
	/// 
	/// ModID - column contains the VRSProfileId ONLY IF ModType is related to VRS documents; 
	/// otherwise it gets the content from MOD.ModID parameter in the MOD XML.
	/// 
	/// </summary>
	internal class ModDim : ModDimBase, ISCDim, IComposedKeyDim
	{
		/// <summary>
		/// Static: every ModDim instance shares one registry, and each LoadSCDRegistry call
		/// replaces it for all of them.
		/// </summary>
		static IDictionary<string, ISCDim> _registry;

		public IDictionary<string, ISCDim> GetSCDRegistry()
		{
			return _registry;
		}

		private DBDataUtil _dbUtil = new DBDataUtil();
		private ILogger _logger = LogRegistry.GetLoggerInstance();

		/// <summary>
		/// Loads the SCD from the database
		/// </summary>
		public void LoadSCDRegistry(IDBMSProvider provider)
		{
			_logger.LogInfo(this.GetType(), "Loading SCD {0} ", this.GetType().Name);
			_registry = new Dictionary<string, ISCDim>();
			StringBuilder sb = new StringBuilder();
			sb.Append("select ");
			sb.Append("mod_key, mod_id_type, mod_type, mod_name, mod_id, dt_last_change, etl_job_key "); 
			// The row with mod_key -1 is left out of the registry, so UpdateSCD never writes to
			// it.
			sb.Append("from mod_dim where mod_key != -1 ");

			IDataReader reader = provider.Select(sb.ToString());
			int localRV = 0;

			try
			{
			while(reader.Read())
			{
				ModDim tableBatchAction = new ModDim();
				
				tableBatchAction.SetKeyValue(_dbUtil.GetKeyOrDef(reader["mod_key"]));
				tableBatchAction.ModIdType = _dbUtil.GetStringOrDef(reader["mod_id_type"]);
				tableBatchAction.ModType = _dbUtil.GetIntOrDef(reader["mod_type"]);
				tableBatchAction.ModName = _dbUtil.GetStringOrDef(reader["mod_name"]);
				tableBatchAction.ModId = _dbUtil.GetStringOrDef(reader["mod_id"]);
				tableBatchAction.DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
				tableBatchAction.EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);
				
				// Keyed by mod_id_type; Add throws if two loaded rows share the same value, which
				// stops the load.
				_registry.Add(tableBatchAction.ModIdType, tableBatchAction);
				localRV++;
			}
			}
			finally
			{
				reader.Close();
				reader.Dispose();
			}

			_logger.LogInfo(this.GetType(), "Load OK {0} ", localRV.ToString());
		}



		/// <summary>
		/// Perform update/insert on all the entries that are marked as in need of processing
		/// </summary>
		public void UpdateSCD(IDBMSProvider provider)
		{
			_logger.LogInfo(this.GetType(), "Updating SCD {0} ", this.GetType().Name);

			int localRV = 0;
			// Every entry in the registry gets an update statement, whether or not its values
			// changed.
			foreach (KeyValuePair<string, ISCDim> kvp in _registry)
			{
				ISCDim scd = kvp.Value;
				IDimension dim = scd as IDimension;

				IDataParameter[] parameters = dim.GetUpdateParameters(provider);
                StringBuilder sql = new StringBuilder(dim.GetUpdateString(provider, parameters));
				// The extra condition assumes the base update string already ends in a where
				// clause.
				sql.Append(" and ");
				sql.Append(provider.FormatParamPlaceHolder("dt_last_change"));
				sql.Append(" > ");
				// Only rows whose stored dt_last_change is older than the incoming value are
				// overwritten, so an older or equal record never replaces a newer one. The
				// parameter array must contain dt_last_change for this placeholder.
				sql.Append("dt_last_change");
				sql.Append(" "); 

				localRV = localRV + provider.ExecuteNonQuery(sql.ToString(), parameters);
			}
			_logger.LogInfo(this.GetType(), "Updating OK {0} ", localRV.ToString()); 
		}

		/// <summary>
		/// Load a single record determined by the mod_id_type
		/// </summary>
		/// <param name="key"></param>
		/// <returns></returns>
		public void LoadMe(IDBMSProvider provider, string key)
		{
			StringBuilder sb = new StringBuilder();
			sb.Append("select ");
			sb.Append("mod_key, mod_id_type, mod_type, mod_name, mod_id, dt_last_change, etl_job_key "); 
			sb.Append("from mod_dim where mod_id_type = '{0}' ");
			
			// Single quotes are doubled so the key can sit inside the SQL literal; a null key is
			// treated as an empty string.
			IDataReader reader = provider.Select(string.Format(sb.ToString(), (key ?? string.Empty).Replace("'", "''")));

			// When no row matches, this instance keeps its current values.
			if(reader.Read())
			{
				this.SetKeyValue(_dbUtil.GetKeyOrDef(reader["mod_key"]));
				this.ModIdType = _dbUtil.GetStringOrDef(reader["mod_id_type"]);
				this.ModType = _dbUtil.GetIntOrDef(reader["mod_type"]);
				this.ModName = _dbUtil.GetStringOrDef(reader["mod_name"]);
				this.ModId = _dbUtil.GetStringOrDef(reader["mod_id"]);
				this.DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
				this.EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);
			}
			reader.Close();
			reader.Dispose();
		}

		public bool IsNewerThan(ISCDim scDim)
		{
			// Strictly greater: records with the same change date are not considered newer.
			if (this.DtLastChange > scDim.GetLastChangeDt())
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		public DateTime GetLastChangeDt()
		{
			return this.DtLastChange;
		}

		/// <summary>
		/// Computes a composited key value e.g. a concatenation of several columns that should serve as a computed primary key. 
		/// Not to be mixed with the idea of an artificial data warehouse key field.
		/// </summary>
		/// <returns></returns>
		public object ComposeKey()
		{
			// Example: ModId "P7" with ModType 3 gives ModIdType "P7_3". When ModId equals the
			// default for an empty string, ModIdType gets that default instead.
			if (ModId != _dbUtil.GetStringOrDef(""))
			{
				ModIdType = ModId + "_" + ModType;
			}
			else
			{
				ModIdType = _dbUtil.GetStringOrDef("");
			}
			// Returns the instance itself, with ModIdType updated, rather than a separate key
			// value.
			return this;
		}
	}
}
