namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
	using System.Linq;
	using System.Data;
	using System.Data.Common;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Staging.DataTables;

	/// <summary>
	/// Load the field_dim table; this table contains list of all the possible field_names
	/// that appear in the export files in a flipped representation.
	/// We need to keep a mapping of the field names and "field_ids", 
	/// because there might be changes in the VRS map used for a batch class
	/// and we don't want OI to keep track of the old mappings. In other words
	/// the definition of "fields" might evolve in time for a given profile;
	/// but we always keep the "definition" of field, and the decisional variable
	/// for a profile will be therefore a discrete total of varied field_id(s) per batch class
	/// instead of the field names themselves.
	/// The efficiency and correctness of the VRS might change in time but it does not impact the
	/// tracking in Insight; therefore the insights derived from VR will be consistent.
	/// </summary>
	internal class LoadFieldDim : LoadDataTaskBase, ILoadDataTask
	{
		public LoadFieldDim(DataTable tFieldDim, IDBMSProvider dbProvider)
			:
			base(tFieldDim, dbProvider)
		{ }

		public override void CleanupTempData()
		{
			base.CleanupTempData();
		}

		public override void DisposeData()
		{
			base.DisposeData();
		}

		public override int BulkLoad()
		{
			return base.BulkLoad();
		}
		
		/// <summary>
		/// Get all the not inserted field_name(s) from the temporary dimension table and insert them in the destination table
		/// Inserting the new values (updating actually also inserting);
		/// </summary>
		/// <returns></returns>
		public int PerformUpdates()
		{
			int rv = 0;
			// A non-zero inserted count means the staging temp table holds rows for this run; with
			// none, no insert is sent and 0 is returned.
			if (GetInsertedRowCount() > 0)
			{
				int localRV = 0;
				string sourceTable = _tempTable;

				// dimension records - build by reporting itself
				// get batch_field rows that have not been considered
				_logger.LogInfo(this.GetType(), "Inserting all fields that have not been already inserted ...");
				// Only names absent from field_dim are inserted, so running this again over the
				// same staging data adds no duplicate field names. The result is the number of
				// rows the database reports as inserted.
				rv += localRV = _dbProvider.ExecuteNonQuery(string.Format(
					"insert into field_dim (field_name, etl_job_key) " +									// 1st we insert
					" select field_name, etl_job_key " +
					" from {0} where field_name not in (select field_name from field_dim where field_dim.field_name={0}.field_name)",
					sourceTable)); // all the records that are not in the dimension table
				// localRV keeps this statement's count separate from the running total rv for
				// logging.
				_logger.LogInfo(this.GetType(), "{0} rows affected ", localRV.ToString());
			}
			return rv;
		}
	}
}
