/*
 * Reads batch field rows joined to their batch actions, limited to actions whose etl_job_status is
 * 1. The rows come either as a data reader ordered by session end time or as a row count.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
	using System;
	using System.Linq;
	using System.Text;
	using System.Data;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;

	/// <summary>
	/// Information about the accuracy of the VRS mapping
	/// </summary>
	internal class ExtractBatchField : IExtractDataTask
	{
		private IDBMSProvider _dbProvider = null;
		private ILogger _logger = LogRegistry.GetLoggerInstance();
		private int _etlJobKey = -1;

		public ExtractBatchField(IDBMSProvider dbProvider, int etlJobKey)
		{
			_dbProvider = dbProvider;
			_etlJobKey = etlJobKey;
		}

		public void SetEtlJobKey(int etlJobKey)
		{
			_etlJobKey = etlJobKey;
		}

		public IDataReader ExecuteReader()
		{
			StringBuilder sb = new StringBuilder();
			sb.Append("select session_kc_batch_id, kc_batch_action_id, session_end_datetime,  batch_field.* ");
			sb.Append("from kc_batch_action ");
			sb.Append("  inner join batch_field ");
			sb.Append("  on (kc_batch_action.kc_batch_action_key = batch_field.kc_batch_action_key) ");
			// Rows are returned oldest session end first. The status value is written into the SQL
			// as a literal here, while ExecuteInt binds it as a parameter.
			sb.Append("where etl_job_status = 1 order by session_end_datetime");
			return _dbProvider.Select(sb.ToString());
		}
		
		public int ExecuteInt()
		{
			StringBuilder sb = new StringBuilder();
			sb.Append("select count(*) ");
			sb.Append("from kc_batch_action ");
			sb.Append("  inner join batch_field ");
			sb.Append("  on (kc_batch_action.kc_batch_action_key = batch_field.kc_batch_action_key) ");
			sb.Append("where etl_job_status = {0} ");
			// The {0} becomes the provider's placeholder for etl_job_status, and 1 is passed as
			// its bound value. The join and filter are the same as in ExecuteReader.
			int rvInt = _dbProvider.ExecuteScalarInt(
				String.Format(sb.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")),
				_dbProvider.CreateParameter("etl_job_status", 1));

			_logger.LogDebug(this.GetType(), "{0} batch_field records found ...", rvInt.ToString());
			return rvInt;
		}

	}
}
