/*
 * Inserts one etl_job row with status 0, the database's current time as start, no end time and
 * this machine's host name, and returns what InsertOneReturnId gives for the EtlJob key column.
 */
using System;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using System.Net;

namespace Galtarix.Reporting.ETLAgent.Warehouse.ETLTask
{
    class CreateEtlJob : IETLTask
    {
        IDBMSProvider _whProvider;

        public CreateEtlJob(IDBMSProvider whProvider)
        {
            this._whProvider = whProvider;
        }

        public int Execute()
        {
            // GETDATE() for the SQL Server provider, systimestamp for any other.
            String timeFunction = _whProvider is SqlDataProvider ? "GETDATE()" : "systimestamp";

            EtlJob etlJobDim = new EtlJob();

            StringBuilder sb = new StringBuilder();
            sb.Append("insert into etl_job (etl_status, etl_start_time, etl_end_time, etl_server_name) ");
            sb.Append(" values (0, {0}, NULL, '{1}' ) ");

            int rowAffected = _whProvider.InsertOneReturnId(etlJobDim.GetKeyColumnName(), String.Format(sb.ToString(), timeFunction, Dns.GetHostName().Replace("'", "''")));

            return rowAffected;
        }
    }
}
