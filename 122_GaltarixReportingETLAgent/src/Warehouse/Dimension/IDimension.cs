/*
 * Contract for a warehouse dimension row. It gives access to the key and name columns, and builds
 * insert and update SQL with their parameters for a given IDBMSProvider. It also maps data to new
 * or existing DataRows, creates table schemas with or without constraints, and keeps a registry
 * from strings to int keys.
 */
using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    interface       IDimension
    {
        void        SetKeyValue(int key);
        string      GetNameColumnValue();
        string      GetKeyColumnName();
        string      GetNameColumnName();
        void        SetNameColumnValue(string s);
        string      GetTableName();

        /// <summary>
        /// Takes the parameter list from GetInsertParameters, so the SQL text can match those
        /// parameters.
        /// </summary>
        string          GetInsertString(IDBMSProvider provider, IDataParameter[] paramList);
        IDataParameter[]      GetInsertParameters(IDBMSProvider provider);

        int             GetKey();
        DataRow         MapNewDataRow(DataTable table);
        void            MapUpdateDataRow(DataRow row);

        DataTable       CreateTableSchema();
        DataTable       CreateTableSchemaWithConstraints();
        IDataParameter[]      GetUpdateParameters(IDBMSProvider provider);
        string          GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList);

        IDictionary<string, int>     GetRegistry();
    }
}
