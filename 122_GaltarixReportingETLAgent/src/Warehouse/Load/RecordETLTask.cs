/*
 * Records the start and end of ETL tasks as detail rows under one ETL job key. ETLTaskStart
 * inserts a row and returns its generated key, which the caller keeps and later passes to
 * ETLTaskEnd to stamp the end time on the same row.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    class RecordETLTask
    {
        IDBMSProvider _provider;
        int _etlJobKey;


        /// <summary>
        /// Only rows started afterwards get the new job key; ETLTaskEnd does not use it.
        /// </summary>
        public void SetETLJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        public RecordETLTask(int etlJobKey, IDBMSProvider provider)
        {
            _etlJobKey = etlJobKey;
            _provider = provider;
        }

        public int ETLTaskStart(string taskName)
        {
            EtlJobDetails container = new EtlJobDetails();

            container.EtlJobKey = _etlJobKey;
            container.EtlTaskName = taskName;
            // Times come from DateTime.Now, the local clock, and the end time stays null until
            // ETLTaskEnd.
            container.TaskStartTime = DateTime.Now;
            container.TaskEndTime = null;

            IDataParameter[] idp = container.GetInsertParameters(_provider);
            string sql = container.GetInsertString(_provider, idp);
            int returnVal = _provider.InsertOneReturnId("etl_job_details_key", sql, idp);

            return returnVal;

        }


        public int ETLTaskEnd(int taskDetailKey)
        {
            // A fresh container with only TaskEndTime and the key set supplies the update, and the
            // method returns whatever ExecuteNonQuery reports.
            EtlJobDetails container = new EtlJobDetails();

            container.TaskEndTime = DateTime.Now;
            container.SetKeyValue(taskDetailKey);
            IDataParameter[] idp = container.GetUpdateParameters(_provider);
            string sql = container.GetUpdateString(_provider, idp);
            int returnVal = _provider.ExecuteNonQuery(sql, idp);

            return returnVal;
        }

    }
}
