/*
 * Moves rows of one DataTable into the database in two steps. LoadData creates a temp table shaped
 * like the DataTable and bulk-copies the rows into it. UpdateData then copies those rows into the
 * real table that has the DataTable's name. LoadData must run first, because UpdateData reads from
 * the temp table it fills.
 */
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadChangeDetailsGeneralAct : ILoadDataTask
    {

        public int LoadData(DataAccess.IDBMSProvider dataProvider, System.Data.DataTable table)
        {
            string tempTable = dataProvider.GetTempTableName(table.TableName);
            string tableName = table.TableName;

            dataProvider.CreateTempTable(tempTable, table);
            dataProvider.ExecuteBulkCopyTask(tempTable, table);
            
            // The count returned is the DataTable's row count, not a count reported by the
            // database.
            return table.Rows.Count;
        }

        public int UpdateData(DataAccess.IDBMSProvider dataProvider, System.Data.DataTable table, string parentTable)
        {
            string tempTable = dataProvider.GetTempTableName(table.TableName);
            string parentTableTempTable = dataProvider.GetTempTableName(parentTable);            
            string tableName = table.TableName;

            int recordCount = 0;
            int rowCount = 0;
            _logger.LogInfo(GetType(), "Adding new records to staging database ...");

            string adMorePk = string.Empty;
            string adMorePkNextVal = string.Empty;
            // Oracle gets the extra key column, filled from a sequence. For a table named t this
            // adds "t_key," to the column list and "t_seq.nextval," to the select list. Other
            // providers leave both empty.
            if (dataProvider is Galtarix.Reporting.ETLAgent.DataAccess.OracleDataProvider)
            {
                adMorePk = tableName + "_key,";
                adMorePkNextVal = tableName + "_seq.nextval,";
            }
            // {0} is the temp table, {1} the target table, and {2} and {3} the Oracle-only key
            // column and sequence call. The APPEND hint is written as a comment, which Oracle
            // reads as a hint.
            recordCount += (rowCount = dataProvider.ExecuteNonQuery(string.Format("insert /*+ APPEND */into {1} ({2}batch_edit_key, parent_alt_key, action_type, is_interactive, action_datetime, sequence_num) select {3}batch_edit_key, parent_alt_key, action_type, is_interactive, action_datetime, sequence_num from {0}", tempTable, tableName, adMorePk, adMorePkNextVal)));

            _logger.LogInfo(GetType(), "{0} records affected ...", rowCount.ToString());

            // Only this single insert's row count is returned; recordCount is not used for the
            // result.
            return rowCount;
        }

        private Logging.ILogger _logger = Logging.LogRegistry.GetLoggerInstance();
    }
}
