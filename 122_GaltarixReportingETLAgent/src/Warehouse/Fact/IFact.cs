/*
 * Contract for a warehouse fact row. It gives access to the key and name columns, and builds
 * insert and update SQL with their parameters for a given IDBMSProvider. It also maps data to new
 * or existing DataRows and creates table schemas with or without constraints.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    interface IFact
    {
        void             SetKeyValue(int key);
        string           GetNameColumnValue();
        string           GetKeyColumnName();
        string           GetNameColumnName();
        string           GetTableName();
        void             SetNameColumnValue(string s);

        string          GetInsertString(IDBMSProvider provider, IDataParameter[] paramList);
        IDataParameter[]      GetInsertParameters(IDBMSProvider provider);

        int             GetKey();
        DataRow         MapNewDataRow(DataTable table);
        void            MapUpdateDataRow(DataRow row);

        DataTable       CreateTableSchema();
        DataTable       CreateTableSchemaWithConstraints();
        IDataParameter[]      GetUpdateParameters(IDBMSProvider provider);
        string          GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList);
    }
}
