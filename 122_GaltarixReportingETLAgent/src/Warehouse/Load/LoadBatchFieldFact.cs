/*
 * Moves batch field values from a temp table into batch_field_fact and refreshes batch_dim. The
 * inherited BulkLoad puts the DataTable rows into _tempTable, and PerformUpdates runs afterwards
 * with its SQL statements in a fixed order. It resolves batch_key from batch_dim by batch_id,
 * inserts facts for (batch_key, field_key) pairs not yet present, and merges newer field values
 * into existing facts. Last, it merges the provider's batch_dim temp table into batch_dim. Before
 * each statement a manual service stop request aborts the run with ServiceStoppingException, and
 * the provider type picks SQL Server or Oracle MERGE text.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Services;
using System;
using System.Linq;
using System.Text;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadBatchFieldFact : LoadDataTaskBase, ILoadDataTask
    {
        /// <summary>
        /// Caller-supplied batch_dim row count; when above zero, PerformUpdates also runs the
        /// batch_dim merge, and that step runs even when no batch field rows were inserted.
        /// </summary>
        private int _nBatchDimCount = 0;
        public LoadBatchFieldFact(DataTable tBatchField, int nBatchDimCount, IDBMSProvider dbProvider)
            : base(tBatchField, dbProvider)
        {
            _nBatchDimCount = nBatchDimCount;
        }

        /// <summary>
        /// The three overrides add nothing to the base behaviour; BulkLoad returns the base row
        /// count unchanged.
        /// </summary>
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
            int nRecordsAffected = base.BulkLoad();
            return nRecordsAffected;
        }

        /// <summary>
        /// Returns the sum of rows reported by every statement it runs, so one row touched by
        /// several steps counts several times. For example 10 keys updated, 4 facts inserted, 6
        /// values merged and 2 batch rows merged give 22. Returns 0 when nothing was inserted and
        /// _nBatchDimCount is 0.
        /// </summary>
        public int PerformUpdates()
        {
            int result = 0;
            int nRecords = 0;
            // The three field-fact steps are skipped when the base reports no inserted rows in the
            // temp table.
            if (GetInsertedRowCount() > 0)
            {
                _logger.LogInfo(GetType(), "Updating batch keys ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                // Temp rows whose batch_id has no batch_dim row are excluded by EXISTS and keep
                // the batch_key they were loaded with; without EXISTS the scalar subquery would
                // set them to NULL.
                result += nRecords = _dbProvider.ExecuteNonQuery(String.Format(@"update {0} set {0}.batch_key = (select batch_dim.batch_key from batch_dim where {0}.batch_id = batch_dim.batch_id)" +
                        "where exists (select 1 from batch_dim where {0}.batch_id = batch_dim.batch_id)", _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                _logger.LogInfo(GetType(), "Inserting batch field facts ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                result += nRecords = _dbProvider.ExecuteNonQuery(String.Format(@"insert /*+ APPEND */ into batch_field_fact (batch_key, field_key, field_value, etl_job_key) " +
                                                    " select batch_key, field_key, field_value, etl_job_key " +
                                                    " from {0} where not exists " +
                                                    " (select 1 from batch_field_fact where batch_field_fact.field_key={0}.field_key and batch_field_fact.batch_key = {0}.batch_key)", _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                _logger.LogInfo(GetType(), "Updating field values ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                // This merge compares against batch_dim.dt_last_proc_datetime as stored before the
                // batch_dim merge further down may raise it; swapping the two steps would compare
                // against the value that merge writes.
                var sql = (_dbProvider is SqlDataProvider) ? GetUpdateFieldValuesMSSQL() : GetUpdateFieldValuesOracle();

                result += nRecords = _dbProvider.ExecuteMergeQuery(String.Format(sql.ToString(), _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());
            }

            // Runs regardless of the inserted-row check above; the merge source is the provider's
            // temp table for batch_dim, passed in as {0}.
            if (_nBatchDimCount > 0)
            {
                _logger.LogInfo(GetType(), "Update the set values in batch dim if there are newer values in the arrived data ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                var sql = (_dbProvider is SqlDataProvider) ? GetUpdateValuesIfNewerArrivedMSSQL() : GetUpdateValuesIfNewerArrivedOracle();

                result += nRecords = _dbProvider.ExecuteMergeQuery(String.Format(sql.ToString(), _dbProvider.GetTempTableName("batch_dim")));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());
            }
            return result;
        }

        /// <summary>
        /// Oracle field-value merge: joins temp rows to batch_dim on batch_key, keeps only rows
        /// whose dt_last_proc_datetime is later than the batch's stored one, and rewrites
        /// field_value and etl_job_key of the matching (batch_key, field_key) fact. There is no
        /// insert branch, so source rows without a fact change nothing. DISTINCT drops identical
        /// source rows, since MERGE fails when one target row meets several source rows.
        /// </summary>
        private static StringBuilder GetUpdateFieldValuesOracle()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge /*+ FIRST_ROWS */into batch_field_fact ");
            sb.Append("using ");
            sb.Append("( ");
            sb.Append("select distinct ");
            sb.Append("b.batch_key, ");
            sb.Append("t.field_key, ");
            sb.Append("t.dt_last_proc_datetime, ");
            sb.Append("t.field_value, ");
            sb.Append("t.etl_job_key ");
            sb.Append("from {0} t, batch_dim b where t.batch_key = b.batch_key ");
            sb.Append("and t.dt_last_proc_datetime > b.dt_last_proc_datetime ");
            sb.Append(") new on ");
            sb.Append("( ");
            sb.Append("batch_field_fact.batch_key = new.batch_key ");
            sb.Append("and batch_field_fact.field_key = new.field_key ");
            sb.Append(") ");
            sb.Append("when matched then update set ");
            sb.Append("batch_field_fact.field_value = new.field_value, ");
            sb.Append("batch_field_fact.etl_job_key = new.etl_job_key ");

            return sb;
        }

        /// <summary>
        /// Same merge in T-SQL form: no Oracle hint, and the trailing semicolon is there because
        /// SQL Server requires MERGE to be terminated by one.
        /// </summary>
        private static StringBuilder GetUpdateFieldValuesMSSQL()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge into batch_field_fact ");
            sb.Append("using ");
            sb.Append("( ");
            sb.Append("select distinct ");
            sb.Append("b.batch_key, ");
            sb.Append("t.field_key, ");
            sb.Append("t.dt_last_proc_datetime, ");
            sb.Append("t.field_value, ");
            sb.Append("t.etl_job_key ");
            sb.Append("from {0} t, batch_dim b where t.batch_key = b.batch_key ");
            sb.Append("and t.dt_last_proc_datetime > b.dt_last_proc_datetime ");
            sb.Append(") new on ");
            sb.Append("( ");
            sb.Append("batch_field_fact.batch_key = new.batch_key ");
            sb.Append("and batch_field_fact.field_key = new.field_key ");
            sb.Append(") ");
            sb.Append("when matched then update set ");
            sb.Append("batch_field_fact.field_value = new.field_value, ");
            sb.Append("batch_field_fact.etl_job_key = new.etl_job_key; ");

            return sb;
        }

        /// <summary>
        /// Oracle merge from the batch_dim temp table into batch_dim, skipping batch_key -1 and
        /// updating only when the arriving dt_last_proc_datetime is later, through the WHERE on the
        /// update clause. Descriptive columns are overwritten outright; each last-proc key keeps
        /// its stored value when the arriving one is -1.
        /// </summary>
        private static StringBuilder GetUpdateValuesIfNewerArrivedOracle()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge /*+ FIRST_ROWS */ into batch_dim ");
            sb.Append("using ");
            sb.Append("( ");
            sb.Append("select ");
            sb.Append("batch_key, ");
            sb.Append("batch_state, ");
            sb.Append("batch_priority, ");
            sb.Append("batch_name, ");
            sb.Append("batch_descr, ");
            sb.Append("last_proc_date_key, ");
            sb.Append("last_proc_time_key,");
            sb.Append("dt_last_proc_datetime, ");
            sb.Append("last_proc_station_key, ");
            sb.Append("last_proc_user_key, ");
            sb.Append("last_proc_mod_key, ");
            sb.Append("batch_class_key, ");
            sb.Append("next_mod_key, ");
            sb.Append("etl_job_key ");
            sb.Append("from {0} ");
            sb.Append(") new on (batch_dim.batch_key = new.batch_key and batch_dim.batch_key!= -1) ");
            sb.Append("when matched  ");
            sb.Append("then update set ");
            sb.Append("batch_dim.batch_state = new.batch_state, ");
            sb.Append("batch_dim.batch_priority = new.batch_priority, ");
            sb.Append("batch_dim.batch_name = new.batch_name, ");
            sb.Append("batch_dim.batch_descr = new.batch_descr, ");

            // dt_last_proc_datetime follows last_proc_date_key, not a key of its own. Example:
            // arriving date key -1, time key 5, newer datetime: the date key and datetime stay as
            // stored while the time key becomes 5.
            sb.Append("batch_dim.last_proc_date_key = CASE WHEN (new.last_proc_date_key != -1) THEN new.last_proc_date_key ELSE batch_dim.last_proc_date_key END, ");
            sb.Append("batch_dim.last_proc_time_key = CASE WHEN (new.last_proc_time_key != -1) THEN new.last_proc_time_key ELSE batch_dim.last_proc_time_key END, ");
            sb.Append("batch_dim.dt_last_proc_datetime = CASE WHEN (new.last_proc_date_key != -1) THEN new.dt_last_proc_datetime ELSE batch_dim.dt_last_proc_datetime END, ");
            sb.Append("batch_dim.last_proc_station_key = CASE WHEN (new.last_proc_station_key != -1) THEN new.last_proc_station_key ELSE batch_dim.last_proc_station_key END, ");
            sb.Append("batch_dim.last_proc_user_key = CASE WHEN (new.last_proc_user_key != -1) THEN new.last_proc_user_key ELSE batch_dim.last_proc_user_key END, ");
            sb.Append("batch_dim.last_proc_mod_key = CASE WHEN (new.last_proc_mod_key != -1) THEN new.last_proc_mod_key ELSE batch_dim.last_proc_mod_key END, ");

            sb.Append("batch_dim.batch_class_key = new.batch_class_key, ");
            sb.Append("batch_dim.next_mod_key = new.next_mod_key, ");
            sb.Append("batch_dim.etl_job_key = new.etl_job_key ");
            sb.Append("where new.dt_last_proc_datetime > batch_dim.dt_last_proc_datetime ");

            return sb;
        }

        /// <summary>
        /// SQL Server form of the same merge: the newer-datetime test moves into WHEN MATCHED AND,
        /// because T-SQL has no WHERE on the update clause, and the statement ends with the
        /// semicolon MERGE requires.
        /// </summary>
        private static StringBuilder GetUpdateValuesIfNewerArrivedMSSQL()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge into batch_dim ");
            sb.Append("using ");
            sb.Append("( ");
            sb.Append("select ");
            sb.Append("batch_key, ");
            sb.Append("batch_state, ");
            sb.Append("batch_priority, ");
            sb.Append("batch_name, ");
            sb.Append("batch_descr, ");
            sb.Append("last_proc_date_key, ");
            sb.Append("last_proc_time_key,");
            sb.Append("dt_last_proc_datetime, ");
            sb.Append("last_proc_station_key, ");
            sb.Append("last_proc_user_key, ");
            sb.Append("last_proc_mod_key, ");
            sb.Append("batch_class_key, ");
            sb.Append("next_mod_key, ");
            sb.Append("etl_job_key ");
            sb.Append("from {0} ");
            sb.Append(") new on (batch_dim.batch_key = new.batch_key and batch_dim.batch_key!= -1) ");
            sb.Append("when matched and ");
            sb.Append("new.dt_last_proc_datetime > batch_dim.dt_last_proc_datetime ");
            sb.Append("then update set ");
            sb.Append("batch_dim.batch_state = new.batch_state, ");
            sb.Append("batch_dim.batch_priority = new.batch_priority, ");
            sb.Append("batch_dim.batch_name = new.batch_name, ");
            sb.Append("batch_dim.batch_descr = new.batch_descr, ");

            sb.Append("batch_dim.last_proc_date_key = CASE WHEN (new.last_proc_date_key != -1) THEN new.last_proc_date_key ELSE batch_dim.last_proc_date_key END, ");
            sb.Append("batch_dim.last_proc_time_key = CASE WHEN (new.last_proc_time_key != -1) THEN new.last_proc_time_key ELSE batch_dim.last_proc_time_key END, ");
            sb.Append("batch_dim.dt_last_proc_datetime = CASE WHEN (new.last_proc_date_key != -1) THEN new.dt_last_proc_datetime ELSE batch_dim.dt_last_proc_datetime END, ");
            sb.Append("batch_dim.last_proc_station_key = CASE WHEN (new.last_proc_station_key != -1) THEN new.last_proc_station_key ELSE batch_dim.last_proc_station_key END, ");
            sb.Append("batch_dim.last_proc_user_key = CASE WHEN (new.last_proc_user_key != -1) THEN new.last_proc_user_key ELSE batch_dim.last_proc_user_key END, ");
            sb.Append("batch_dim.last_proc_mod_key = CASE WHEN (new.last_proc_mod_key != -1) THEN new.last_proc_mod_key ELSE batch_dim.last_proc_mod_key END, ");
            
            sb.Append("batch_dim.batch_class_key = new.batch_class_key, ");
            sb.Append("batch_dim.next_mod_key = new.next_mod_key, ");
            sb.Append("batch_dim.etl_job_key = new.etl_job_key; ");

            return sb;
        }


    }
}
