/*
 * Wraps another load task. Loading passes straight through. Updating first sets is_dupl = 1 on
 * temp rows whose kc_batch_action_id already exists in kc_batch_action, logs a warning with that
 * count, and then hands off to the wrapped task's UpdateData.
 */
using System.Text;
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables {
	internal class LoadKcBatchActionEx : ILoadDataTask {
		#region class member declaration
		private ILoadDataTask _loadKcBatchActionTask;

		private ILogger _logger = LogRegistry.GetLoggerInstance();
		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public LoadKcBatchActionEx(ILoadDataTask loadKcBatchActionTask) {
			_loadKcBatchActionTask = loadKcBatchActionTask;
		}

		public int LoadData(IDBMSProvider dataProvider, DataTable table) {
			return _loadKcBatchActionTask.LoadData(dataProvider, table);
		}

		public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable) {
			string tmpTblName = dataProvider.GetTempTableName(table.TableName);
			StringBuilder sql = new StringBuilder();
			sql.Append("update {0} set is_dupl = 1 where kc_batch_action_id in ");
			sql.Append("(select kc_batch_action_id from kc_batch_action where {0}.kc_batch_action_id = kc_batch_action.kc_batch_action_id)");

			// Must run before the wrapped update so that it sees the flags; this class only flags
			// rows. If 4 staged ids already exist, dupCnt is 4 and one warning reports 4.
			int dupCnt = dataProvider.ExecuteNonQuery(string.Format(sql.ToString(), tmpTblName));
			if (dupCnt > 0) {
				ILogger logEx = LogRegistry.GetLoggerInstanceEx();
				logEx.LogWarning(GetType(), "{0} batch sessions arrived, that have already been processed. These records will be discarded.", dupCnt.ToString(), 1101);
			}

			return _loadKcBatchActionTask.UpdateData(dataProvider, table, parentTable);
		}
	}
}
